' Edits the report formatting rows kept in the reportformat table. A setup button picks which
' entry to edit, that entry's stored font and RGB values load into the editing controls, and a
' save button writes them back under the same idname key. The shared curformat value ties these
' steps together, so a setup button must set it before any load or save, and it becomes the idname
' key by dropping its first three characters, except for the chart and pc entries. Each font-list
' change or colour-picker event re-runs selCurformat, which reads the values through getAttributes
' and restyles a sample grid of labels in setLabExample. Chart types for four chart categories are
' saved separately with fixed update statements, and the form can also fill an account list from
' the multidatabase table and open a Word report preview.
Imports System.Data.OleDb
Imports System.DirectoryServices
Class frmrpt_format
#Region "全局变量定义"
    Dim v_username(1000) As String
    ''' <summary>
    ''' Filled by loaddatabase from index 1 with the dwname column, so account combo item k lines up
    ''' with entry k+1 here; indexes run 0 to 1000.
    ''' </summary>
    Dim v_Tdestdataname(1000) As String
    Dim changed As Boolean
#End Region

    ''' <summary>
    ''' Pixel coordinates inside picturebox1, written by the mouse handlers just before
    ''' GetPixelColor reads them.
    ''' </summary>
    Public pixX As Integer
    Public pixY As Integer

    ''' <summary>
    ''' The handlers are attached after InitializeComponent so the controls they refer to already
    ''' exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Load, AddressOf frmrpt_format_Load
        AddHandler C_acctname.SelectedIndexChanged, AddressOf C_acctname_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Reads one pixel of the palette image at pixX/pixY; it relies on the image being a Bitmap and
    ''' on the coordinates lying inside it, since GetPixel throws for points outside the bitmap.
    ''' </summary>
    Function GetPixelColor() As System.Drawing.Color
        Dim BMP As System.Drawing.Bitmap
        BMP = Me.picturebox1.Image
        GetPixelColor = BMP.GetPixel(pixX, pixY)
    End Function


    ''' <summary>
    ''' Scratch values shared by getAttributes, which fills them, and setLabExample, which applies
    ''' them straight afterwards; nothing else should rely on them between calls.
    ''' </summary>
    Dim vFontName As String
    Dim vFontStyle As System.Drawing.FontStyle
    Dim vFontSize As Single
    Dim vForeColor As System.Drawing.Color
    Dim vBackColor As System.Drawing.Color

    ''' <summary>
    ''' Maps curformat to a pair of routing keys for setLabExample: the font and fill formats pick a
    ''' target area (first row, first column or the rest), the rise/down/default warning formats
    ''' only recolour the sample label, and any other value, including the chart and pc entries or
    ''' an empty curformat, restyles the sample label fully.
    ''' </summary>
    Private Sub selCurformat(ByVal vTxtFont As String, ByVal vTxtFontName As String, ByVal vTxtFontSize As String, ByVal curformat As String, ByVal vtxt1 As String, ByVal vtxt2 As String, ByVal vtxt3 As String)
        If curformat = "txtfontcolor_firstrow" Or curformat = "txtfontcolor_firstcol" Or curformat = "txtfontcolor_all" Then  '字体颜色
            If curformat = "txtfontcolor_firstrow" Then  '表格首行字体颜色
                setLabExample("font", "trow", vTxtFont, vTxtFontName, vTxtFontSize, curformat, vtxt1, vtxt2, vtxt3)
            End If
            If curformat = "txtfontcolor_firstcol" Then  '表格首列字体颜色
                setLabExample("font", "tcol", vTxtFont, vTxtFontName, vTxtFontSize, curformat, vtxt1, vtxt2, vtxt3)
            End If
            If curformat = "txtfontcolor_all" Then  '表格其他区域字体颜色
                setLabExample("font", "telse", vTxtFont, vTxtFontName, vTxtFontSize, curformat, vtxt1, vtxt2, vtxt3)
            End If
        ElseIf curformat = "txtinteriorcolor_firstrow" Or curformat = "txtinteriorcolor_firstcol" Or curformat = "txtinteriorcolor_all" Then  '内部填充色
            If curformat = "txtinteriorcolor_firstrow" Then  '首行
                setLabExample("inter", "trow", vTxtFont, vTxtFontName, vTxtFontSize, curformat, vtxt1, vtxt2, vtxt3)
            End If
            If curformat = "txtinteriorcolor_firstcol" Then  '首列
                setLabExample("inter", "tcol", vTxtFont, vTxtFontName, vTxtFontSize, curformat, vtxt1, vtxt2, vtxt3)
            End If
            If curformat = "txtinteriorcolor_all" Then  '其他
                setLabExample("inter", "telse", vTxtFont, vTxtFontName, vTxtFontSize, curformat, vtxt1, vtxt2, vtxt3)
            End If
        ElseIf curformat = "txtrisecolor" Or curformat = "txtdowncolor" Or curformat = "txtdefaultcolor" Then  '预警色
            ' Warning colours go to the sample label's foreground only; its font and background
            ' are left as they were.
            setLabExample("color", "example", vTxtFont, vTxtFontName, vTxtFontSize, curformat, vtxt1, vtxt2, vtxt3)
        Else
            ' For chart and pc entries the colour is treated as a font colour, so getAttributes
            ' leaves the background at its white default and that is what the sample label
            ' receives.
            setLabExample("all", "example", vTxtFont, vTxtFontName, vTxtFontSize, curformat, vtxt1, vtxt2, vtxt3)
        End If
    End Sub

    ''' <summary>
    ''' type2 chooses the label group (example, trow, tcol, telse) and type1 chooses what changes
    ''' (color, all, font, inter); attribute values are recomputed first, so every call reflects the
    ''' current text of the controls rather than earlier state.
    ''' </summary>
    Private Sub setLabExample(ByVal type1 As String, ByVal type2 As String, ByVal vTxtFont As String, ByVal vTxtFontName As String, ByVal vTxtFontSize As String, ByVal curformat As String, ByVal vtxt1 As String, ByVal vtxt2 As String, ByVal vtxt3 As String)
        Call getAttributes(vTxtFont, vTxtFontName, vTxtFontSize, curformat, vtxt1, vtxt2, vtxt3)
        If type2 = "example" Then
            If type1 = "color" Then  '字体颜色
                Labelexample.ForeColor = vForeColor
            End If
            If type1 = "all" Then
                ' The "all" branch is the only one that sets font, fore colour and back colour
                ' together, because chart and pc entries carry both a font and a colour.
                Labelexample.Font = New Font(vFontName, vFontSize, vFontStyle)
                Labelexample.ForeColor = vForeColor
                Labelexample.BackColor = vBackColor
            End If
        End If
        ' First-row preview spans three labels; keep this list in step with the designer if header
        ' cells are added.
        If type2 = "trow" Then  '首行
            If type1 = "font" Then  '字体格式
                Labrow_1.Font = New Font(vFontName, vFontSize, vFontStyle)
                Labrow_2.Font = New Font(vFontName, vFontSize, vFontStyle)
                Labrow_3.Font = New Font(vFontName, vFontSize, vFontStyle)
                Labrow_1.ForeColor = vForeColor
                Labrow_2.ForeColor = vForeColor
                Labrow_3.ForeColor = vForeColor
            End If
            ' Fill formats change only background colour; the font part computed by getAttributes
            ' is ignored here.
            If type1 = "inter" Then  '内部填充色
                Labrow_1.BackColor = vBackColor
                Labrow_2.BackColor = vBackColor
                Labrow_3.BackColor = vBackColor
            End If
        End If
        ' First-column preview uses two labels.
        If type2 = "tcol" Then  '首列
            If type1 = "font" Then  '字体格式
                Labcol_1.Font = New Font(vFontName, vFontSize, vFontStyle)
                Labcol_2.Font = New Font(vFontName, vFontSize, vFontStyle)
                Labcol_1.ForeColor = vForeColor
                Labcol_2.ForeColor = vForeColor
            End If
            If type1 = "inter" Then  '内部填充色
                Labcol_1.BackColor = vBackColor
                Labcol_2.BackColor = vBackColor
            End If
        End If
        ' The remaining body area uses four labels.
        If type2 = "telse" Then  '其他
            If type1 = "font" Then  '字体格式
                Labelse_1.Font = New Font(vFontName, vFontSize, vFontStyle)
                Labelse_2.Font = New Font(vFontName, vFontSize, vFontStyle)
                Labelse_3.Font = New Font(vFontName, vFontSize, vFontStyle)
                Labelse_4.Font = New Font(vFontName, vFontSize, vFontStyle)
                Labelse_1.ForeColor = vForeColor
                Labelse_2.ForeColor = vForeColor
                Labelse_3.ForeColor = vForeColor
                Labelse_4.ForeColor = vForeColor
            End If
            If type1 = "inter" Then  '内部填充色
                Labelse_1.BackColor = vBackColor
                Labelse_2.BackColor = vBackColor
                Labelse_3.BackColor = vBackColor
                Labelse_4.BackColor = vBackColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts from fixed defaults (宋体, regular, size 18, black text, white fill) and overrides only
    ''' the parts that were supplied, so an empty field falls back to its default instead of keeping
    ''' the last preview's value.
    ''' </summary>
    Private Sub getAttributes(ByVal vTxtFont As String, ByVal vTxtFontName As String, ByVal vTxtFontSize As String, ByVal curformat As String, ByVal vtxt1 As String, ByVal vtxt2 As String, ByVal vtxt3 As String)
        vFontName = "宋体"
        vFontStyle = FontStyle.Regular
        vFontSize = 18
        vForeColor = Color.Black
        vBackColor = Color.White
        If vTxtFont <> "" Then vFontName = vTxtFont
        ' The style names are matched exactly; any other text, including an empty one, leaves the
        ' style regular. 粗斜体 combines bold and italic with a bitwise Or even though List2 never
        ' offers it, so a stored value can still produce it.
        If vTxtFontName = "粗体" Then vFontStyle = FontStyle.Bold
        If vTxtFontName = "斜体" Then vFontStyle = FontStyle.Italic
        If vTxtFontName = "粗斜体" Then vFontStyle = FontStyle.Bold Or FontStyle.Italic
        If vTxtFontName = "常规" Then vFontStyle = FontStyle.Regular

        ' CInt rounds to the nearest integer before the value goes into the Single, so "10.5"
        ' becomes 10 under banker's rounding and "11.5" becomes 12; non-numeric text throws.
        If vTxtFontSize <> "" Then vFontSize = CInt(vTxtFontSize)

        ' Whether the three colour parts fill the background or the text depends on whether
        ' curformat contains "interiorcolor", so for example "txtinteriorcolor_firstcol" sets
        ' vBackColor and "txtrisecolor" sets vForeColor.
        If InStr(curformat, "interiorcolor") <> 0 Then
            ' All three parts empty means no colour is stored, so the matching default is used;
            ' otherwise each part is converted with CInt and must fall within 0 to 255 for
            ' FromArgb to accept it.
            If vtxt1 = "" And vtxt2 = "" And vtxt3 = "" Then
                vBackColor = Color.FromArgb(255, 255, 255)
            Else
                vBackColor = Color.FromArgb(CInt(vtxt1), CInt(vtxt2), CInt(vtxt3))
            End If
        Else
            If vtxt1 = "" And vtxt2 = "" And vtxt3 = "" Then
                vForeColor = Color.Black
            Else
                vForeColor = Color.FromArgb(CInt(vtxt1), CInt(vtxt2), CInt(vtxt3))
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves every format button; each button's Tag chooses the entry to edit. A tag
    ''' matching no case leaves curformat as it was, and the group is still enabled and reloaded.
    ''' </summary>
    Private Sub btnTableSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click, Button10.Click, Button9.Click, Button8.Click, Button7.Click, Button6.Click, Button5.Click, Button4.Click, Button3.Click, Button2.Click, Button1.Click, btnDirectory.Click, Button12.Click, Button13.Click, Button14.Click, Button15.Click, Button16.Click
        Dim vtag As Button
        vtag = CType(sender, Button)
        Dim v_tag As String
        v_tag = vtag.Tag
        Select Case v_tag
            Case "rowfont"
                ' The "txt" prefix matters because frmrpt_format2_load and Button19_Click strip
                ' the first three characters to build the database key.
                curformat = "txtfontcolor_firstrow"
                GroupBox4.Text = "表格首行字体 格式设置"
            Case "colfont"
                curformat = "txtfontcolor_firstcol"
                GroupBox4.Text = "表格首列字体 格式设置"
            Case "elsefont"
                curformat = "txtfontcolor_all"
                GroupBox4.Text = "表格其余字体 格式设置"
            Case "rowinter"
                curformat = "txtinteriorcolor_firstrow"
                GroupBox4.Text = "表格首行填充 格式设置"
            Case "colinter"
                curformat = "txtinteriorcolor_firstcol"
                GroupBox4.Text = "表格首列充填 格式设置"
            Case "elseinter"
                curformat = "txtinteriorcolor_all"
                GroupBox4.Text = "表格其余填充 格式设置"
            Case "risefont"
                curformat = "txtrisecolor"
                GroupBox4.Text = "上升字体 格式设置"
            Case "downfont"
                curformat = "txtdowncolor"
                GroupBox4.Text = "下降字体 格式设置"
            Case "defaultfont"
                curformat = "txtdefaultcolor"
                GroupBox4.Text = "默认字体 格式设置"
            Case "chartfont"
                ' Chart and pc entries carry no "txt" prefix; the load and save code passes these
                ' exact values through unchanged as idname.
                curformat = "cfont"
                GroupBox4.Text = "整个图片字体 格式设置"
            Case "charttitle"
                curformat = "ctitle"
                GroupBox4.Text = "标题栏 格式设置"
            Case "pc1"
                curformat = "pc1"
                GroupBox4.Text = "（一） 格式设置"
            Case "pc2"
                curformat = "pc2"
                GroupBox4.Text = "（二） 格式设置"
            Case "pc3"
                curformat = "pc3"
                GroupBox4.Text = "（三） 格式设置"
            Case "pc4"
                curformat = "pc4"
                GroupBox4.Text = "（四） 格式设置"
            Case "pc5"
                curformat = "pc5"
                GroupBox4.Text = "（五） 格式设置"
            Case "pc6"
                curformat = "pc6"
                GroupBox4.Text = "目录 格式设置"
        End Select
        ' curformat must be set before the load call, since frmrpt_format2_load reads it to pick
        ' the row and to decide which controls to enable.
        GroupBox4.Enabled = True
        Call frmrpt_format2_load()
    End Sub

    ''' <summary>
    ''' Loads the row for the current entry into the editing controls, redraws the preview, and
    ''' fills the three pick lists. If no row matches, it returns at once, so the controls keep
    ''' their previous contents and the lists are not refilled.
    ''' </summary>
    Private Sub frmrpt_format2_load()
        Dim rs As ADODB.Recordset
        Dim conn As New ADODB.Connection
        Dim cmd As New ADODB.Command
        Dim sSQL As String
        Dim sIdName As String
        conn.Open(reportconnstr)
        ' Trace of the key: "txtfontcolor_firstrow" has length 21, so Right(…, 18) gives
        ' "fontcolor_firstrow"; "txtrisecolor" gives "risecolor"; "pc3" stays "pc3".
        If curformat = "cfont" Or curformat = "ctitle" Or curformat = "pc1" Or curformat = "pc2" Or curformat = "pc3" Or curformat = "pc4" Or curformat = "pc5" Or curformat = "pc6" Then
            sIdName = curformat
        Else
            sIdName = Strings.Right(curformat, Len(curformat) - 3)
        End If
        sSQL = "select *  from reportformat where idname=?"
        cmd.ActiveConnection = conn
        cmd.CommandText = sSQL
        ' The key is bound as a parameter, so the value of curformat never becomes part of the SQL
        ' text.
        cmd.Parameters.Append(cmd.CreateParameter("idname", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, sIdName))
        rs = cmd.Execute()

        If rs.EOF Then
            conn.Close()
            Exit Sub
        Else
            txtfont.Text = Trim(rs.Fields("font").Value.ToString())
            txtfontname.Text = Trim(rs.Fields("fontname").Value.ToString())
            txtfontsize.Text = Trim(rs.Fields("fontsize").Value.ToString())
            ' The stored RGB parts are kept as text in three labels; they are the committed colour
            ' that the picker handlers and the save button read.
            LabSelR.Text = Trim(rs.Fields("color1").Value.ToString())
            LabSelG.Text = Trim(rs.Fields("color2").Value.ToString())
            LabSelB.Text = Trim(rs.Fields("color3").Value.ToString())
            ' The sample label is reset to black on white first, because the warning-colour path
            ' only sets its foreground and would otherwise keep an older background.
            Labelexample.ForeColor = Color.Black
            Labelexample.BackColor = Color.White
            ' The preview is drawn while the font boxes still hold the loaded values; the block
            ' below may clear them afterwards.
            Call selCurformat(txtfont.Text, txtfontname.Text, txtfontsize.Text, curformat, LabSelR.Text, LabSelG.Text, LabSelB.Text)

            ' The swatch shows the committed colour; every one of the three stored parts must
            ' convert with CInt.
            LabColor.BackColor = System.Drawing.Color.FromArgb(CInt(LabSelR.Text), CInt(LabSelG.Text), CInt(LabSelB.Text))

            rs = Nothing
            conn.Close()

            ' Fill and warning formats have only a colour, so their font inputs are emptied and
            ' disabled; a later save therefore writes empty font fields for these rows.
            If curformat = "txtinteriorcolor_all" Or curformat = "txtinteriorcolor_firstcol" Or curformat = "txtinteriorcolor_firstrow" Or curformat = "txtrisecolor" Or curformat = "txtdowncolor" Or curformat = "txtdefaultcolor" Then
                txtfont.Text = ""
                txtfontname.Text = ""
                txtfontsize.Text = ""
                txtfont.Enabled = False
                txtfontname.Enabled = False
                txtfontsize.Enabled = False
                list1.Enabled = False
                List2.Enabled = False
                List3.Enabled = False
            Else
                txtfont.Enabled = True
                txtfontname.Enabled = True
                txtfontsize.Enabled = True
                list1.Enabled = True
                List2.Enabled = True
                List3.Enabled = True
            End If

            ' The lists are rebuilt on every load so they never collect duplicate entries; only
            ' these fixed font names, styles and sizes are offered.
            List3.Items.Clear()
            List3.Items.Add("幼圆")
            List3.Items.Add("新宋体")
            List3.Items.Add("宋体")
            List3.Items.Add("隶书")
            List3.Items.Add("楷体_GB2312")
            List3.Items.Add("华文中宋")
            List3.Items.Add("华文行楷")
            List3.Items.Add("华文新魏")
            List3.Items.Add("华文细黑")
            List3.Items.Add("华文仿宋")
            List3.Items.Add("华文彩云")
            List3.Items.Add("黑体")
            List3.Items.Add("仿宋_GB2312")
            List3.Items.Add("方正姚体")
            List3.Items.Add("方正舒体")

            List2.Items.Clear()
            List2.Items.Add("常规")
            List2.Items.Add("斜体")
            List2.Items.Add("粗体")

            list1.Items.Clear()
            list1.Items.Add(6)
            list1.Items.Add(8)
            list1.Items.Add(9)
            list1.Items.Add(10)
            list1.Items.Add(11)
            list1.Items.Add(12)
            list1.Items.Add(14)
            list1.Items.Add(16)
            list1.Items.Add(18)
            list1.Items.Add(20)
            list1.Items.Add(22)
            list1.Items.Add(24)
            list1.Items.Add(26)
            list1.Items.Add(28)
            list1.Items.Add(36)
            list1.Items.Add(48)
            list1.Items.Add(72)
        End If
    End Sub
    ''' <summary>
    ''' Saves one chart type per category. The four combos are checked in order (line, pie, column,
    ''' bar), and the first empty one shows a tip and returns before any row is written.
    ''' </summary>
    Private Sub btnChartType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChartType.Click
        If ImageCombo1.SelectedItem Is Nothing Then
            TipMsg("请选择折线图类型", Tips.提示)
            Exit Sub
        Else
            Dim lineType As String = Trim(ImageCombo1.SelectedItem.Text)
            If ImageCombo2.SelectedItem Is Nothing Then
                TipMsg("请选择饼图类型", Tips.提示)
                Exit Sub
            Else
                Dim pieType As String = Trim(ImageCombo2.SelectedItem.Text)
                If ImageCombo3.SelectedItem Is Nothing Then
                    TipMsg("请选择柱形图类型", Tips.提示)
                    Exit Sub
                Else
                    Dim colType As String = Trim(ImageCombo3.SelectedItem.Text)
                    If ImageCombo4.SelectedItem Is Nothing Then
                        TipMsg("请选择条形图类型", Tips.提示)
                        Exit Sub
                    Else
                        Dim barType As String = Trim(ImageCombo4.SelectedItem.Text)
                        Dim conn As New ADODB.Connection
                        conn.Open(reportconnstr)
                        Dim rs As ADODB.Recordset
                        Dim sSQL As String
                        ' Each selected label is compared with a fixed set of names; a match
                        ' rewrites that category's row (idname charttypeline here) with a numeric
                        ' code in fontsize, a symbolic name in fontname and the label in font. A
                        ' label matching none leaves the row unchanged.
                        If lineType = "折线图" Then
                            sSQL = "update reportformat set fontsize=4,fontname='xlLine',font='折线图' where idname='charttypeline'"
                            rs = conn.Execute(sSQL)
                        End If
                        If lineType = "堆积折线图" Then
                            sSQL = "update reportformat set fontsize=63,fontname='xlLineStacked',font='堆积折线图'  where idname='charttypeline'"
                            rs = conn.Execute(sSQL)
                        End If
                        If lineType = "百分比堆积折线图" Then
                            sSQL = "update reportformat set fontsize=64,fontname='xlLineStacked100',font='百分比堆积折线图'  where idname='charttypeline'"
                            rs = conn.Execute(sSQL)
                        End If
                        If lineType = "带数据标记的折线图" Then
                            sSQL = "update reportformat set fontsize=65,fontname='xlLineMarkers',font='带数据标记的折线图'  where idname='charttypeline'"
                            rs = conn.Execute(sSQL)
                        End If
                        If lineType = "带数据标记的堆积折线图" Then
                            sSQL = "update reportformat set fontsize=66,fontname='xlLineMarkersStacked',font='带数据标记的堆积折线图'  where idname='charttypeline'"
                            rs = conn.Execute(sSQL)
                        End If
                        If lineType = "带数据标记的百分比堆积折线图" Then
                            sSQL = "update reportformat set fontsize=67,fontname='xlLineMarkersStacked100',font='带数据标记的百分比堆积折线图'  where idname='charttypeline'"
                            rs = conn.Execute(sSQL)
                        End If
                        If lineType = "三维折线图" Then
                            sSQL = "update reportformat set fontsize=-4101,fontname='xl3DLine',font='三维折线图'  where idname='charttypeline'"
                            rs = conn.Execute(sSQL)
                        End If
                        '饼图
                        If pieType = "饼图" Then
                            sSQL = "update reportformat set fontsize=5,fontname='xlPie',font='饼图'  where idname='charttypepie'"
                            rs = conn.Execute(sSQL)
                        End If
                        If pieType = "三维饼图" Then
                            sSQL = "update reportformat set fontsize=-4102,fontname='xl3DPie',font='三维饼图'  where idname='charttypepie'"
                            rs = conn.Execute(sSQL)
                        End If
                        If pieType = "复合饼图" Then
                            sSQL = "update reportformat set fontsize=68,fontname='xlPieOfPie',font='复合饼图'  where idname='charttypepie'"
                            rs = conn.Execute(sSQL)
                        End If
                        If pieType = "分离型饼图" Then
                            sSQL = "update reportformat set fontsize=69,fontname='xlPieExploded',font='分离型饼图'  where idname='charttypepie'"
                            rs = conn.Execute(sSQL)
                        End If
                        If pieType = "分离型三维饼图" Then
                            sSQL = "update reportformat set fontsize=70,fontname='xl3DPieExploded',font='分离型三维饼图'  where idname='charttypepie'"
                            rs = conn.Execute(sSQL)
                        End If
                        If pieType = "复合条饼图" Then
                            sSQL = "update reportformat set fontsize=71,fontname='xlBarOfPie',font='复合条饼图'  where idname='charttypepie'"
                            rs = conn.Execute(sSQL)
                        End If

                        '柱形图
                        If colType = "三维簇状柱形图" Then
                            sSQL = "update reportformat set fontsize=54,fontname='xl3DColumnClustered',font='三维簇状柱形图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "三维堆积柱形图" Then
                            sSQL = "update reportformat set fontsize=55,fontname='xl3DColumnStacked',font='三维堆积柱形图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "百分比堆积柱形图" Then
                            sSQL = "update reportformat set fontsize=56,fontname='xl3DColumnStacked100',font='百分比堆积柱形图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "三维柱形图" Then
                            sSQL = "update reportformat set fontsize=-4100,fontname='xl3DColumn',font='三维柱形图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "簇状圆柱图" Then
                            sSQL = "update reportformat set fontsize=92,fontname='xlCylinderColClustered',font='簇状圆柱图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "堆积圆柱图" Then
                            sSQL = "update reportformat set fontsize=93,fontname='xlCylinderColStacked',font='堆积圆柱图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "百分比堆积圆柱图" Then
                            sSQL = "update reportformat set fontsize=94,fontname='xlCylinderColStacked100',font='百分比堆积圆柱图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "三维圆柱图" Then
                            sSQL = "update reportformat set fontsize=98,fontname='xlCylinderCol',font='三维圆柱图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If

                        '柱形图
                        If colType = "簇状圆锥图" Then
                            sSQL = "update reportformat set fontsize=99,fontname='xlConeColClustered',font='簇状圆锥图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "堆积圆锥图" Then
                            sSQL = "update reportformat set fontsize=100,fontname='xlConeColStacked',font='堆积圆锥图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "百分比堆积圆锥图" Then
                            sSQL = "update reportformat set fontsize=101,fontname='xlConeColStacked100',font='百分比堆积圆锥图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "三维圆锥图" Then
                            sSQL = "update reportformat set fontsize=105,fontname='xlConeCol',font='三维圆锥图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "簇状柱形图" Then
                            sSQL = "update reportformat set fontsize=51,fontname='xlColumnClustered',font='簇状柱形图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "堆积柱形图" Then
                            sSQL = "update reportformat set fontsize=52,fontname='xlColumnStacked',font='堆积柱形图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "平面百分比堆积柱形图" Then
                            sSQL = "update reportformat set fontsize=53,fontname='xlColumnStacked100',font='平面百分比堆积柱形图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "簇状棱锥图" Then
                            sSQL = "update reportformat set fontsize=106,fontname='xlPyramidColClustered',font='簇状棱锥图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "堆积棱锥图" Then
                            sSQL = "update reportformat set fontsize=107,fontname='xlPyramidColStacked',font='堆积棱锥图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "百分比堆积棱锥图" Then
                            sSQL = "update reportformat set fontsize=108,fontname='xlPyramidColStacked100',font='百分比堆积棱锥图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If
                        If colType = "三维棱锥图" Then
                            sSQL = "update reportformat set fontsize=112,fontname='xlPyramidCol',font='三维棱锥图'  where idname='charttypecol'"
                            rs = conn.Execute(sSQL)
                        End If

                        '条形图
                        If barType = "簇状条形图" Then
                            sSQL = "update reportformat set fontsize=57,fontname='xlBarClustered',font='簇状条形图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        If barType = "堆积条形图" Then
                            sSQL = "update reportformat set fontsize=58,fontname='xlBarStacked',font='堆积条形图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        If barType = "百分比堆积条形图" Then
                            sSQL = "update reportformat set fontsize=59,fontname='xlBarStacked100',font='百分比堆积条形图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        If barType = "三维簇状条形图" Then
                            sSQL = "update reportformat set fontsize=60,fontname='xl3DBarClustered',font='三维簇状条形图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        If barType = "三维堆积条形图" Then
                            sSQL = "update reportformat set fontsize=61,fontname='xl3DBarStacked',font='三维堆积条形图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        If barType = "三维百分比堆积条形图" Then
                            sSQL = "update reportformat set fontsize=62,fontname='xl3DBarStacked100',font='三维百分比堆积条形图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If

                        '条形图
                        If barType = "簇状水平圆柱图" Then
                            sSQL = "update reportformat set fontsize=95,fontname='xlCylinderBarClustered',font='簇状水平圆柱图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        If barType = "堆积水平圆柱图" Then
                            sSQL = "update reportformat set fontsize=96,fontname='xlCylinderBarStacked',font='堆积水平圆柱图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        If barType = "百分比水平圆柱图" Then
                            sSQL = "update reportformat set fontsize=97,fontname='xlCylinderBarStacked100',font='百分比水平圆柱图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        If barType = "簇状水平圆锥图" Then
                            sSQL = "update reportformat set fontsize=102,fontname='xlConeBarClustered',font='簇状水平圆锥图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        If barType = "堆积水平圆锥图" Then
                            sSQL = "update reportformat set fontsize=103,fontname='xlConeBarStacked',font='堆积水平圆锥图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        If barType = "百分比堆积水平圆锥图" Then
                            sSQL = "update reportformat set fontsize=104,fontname='xlConeBarStacked100',font='百分比堆积水平圆锥图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        If barType = "簇状水平棱锥图" Then
                            sSQL = "update reportformat set fontsize=109,fontname='xlPyramidBarClustered',font='簇状水平棱锥图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        If barType = "堆积水平棱锥图" Then
                            sSQL = "update reportformat set fontsize=110,fontname='xlPyramidBarStacked',font='堆积水平棱锥图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        If barType = "百分比堆积水平棱锥图" Then
                            sSQL = "update reportformat set fontsize=111,fontname='xlPyramidBarStacked100',font='百分比堆积水平棱锥图'  where idname='charttypebar'"
                            rs = conn.Execute(sSQL)
                        End If
                        ' The connection is closed only after all four categories are handled, so
                        ' every update in one click runs on the same connection.
                        rs = Nothing
                        conn.Close()
                        TipMsg("设置成功！", Tips.提示)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the edited values back to the row of the current entry, then disables the editor so
    ''' another setup button must be pressed before the next edit.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Dim conn As New ADODB.Connection
        conn.Open(reportconnstr)
        Dim rs As ADODB.Recordset
        Dim cmd As New ADODB.Command
        Dim sSQL As String
        Dim sIdName As String
        ' The key is derived the same way as in frmrpt_format2_load, so a save always targets the
        ' row that was loaded.
        If curformat = "cfont" Or curformat = "ctitle" Or curformat = "pc1" Or curformat = "pc2" Or curformat = "pc3" Or curformat = "pc4" Or curformat = "pc5" Or curformat = "pc6" Then
            sIdName = curformat
        Else
            sIdName = Strings.Right(curformat, Len(curformat) - 3)
        End If
        ' ADO binds the ? markers by position, so the Append calls below must keep this exact
        ' order: fontname, fontsize, font, the three colours, then idname.
        sSQL = "update reportformat set fontname=?,fontsize=?,font=?,color1=?,color2=?,color3=? where idname=?"
        cmd.ActiveConnection = conn
        cmd.CommandText = sSQL
        cmd.Parameters.Append(cmd.CreateParameter("fontname", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, txtfontname.Text))
        ' Font size goes in as text, like the other font fields, so an empty box from a fill or
        ' warning format is stored as given.
        cmd.Parameters.Append(cmd.CreateParameter("fontsize", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, txtfontsize.Text))
        cmd.Parameters.Append(cmd.CreateParameter("font", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, txtfont.Text))
        ' The colour parts are converted with CInt before binding, so the three labels must hold
        ' whole numbers.
        cmd.Parameters.Append(cmd.CreateParameter("color1", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , CInt(LabSelR.Text)))
        cmd.Parameters.Append(cmd.CreateParameter("color2", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , CInt(LabSelG.Text)))
        cmd.Parameters.Append(cmd.CreateParameter("color3", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , CInt(LabSelB.Text)))
        cmd.Parameters.Append(cmd.CreateParameter("idname", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, sIdName))
        rs = cmd.Execute()
        rs = Nothing
        conn.Close()
        conn = Nothing
        ' Disabling the group also stops the list and picker handlers from changing the preview
        ' until a new entry is chosen.
        GroupBox4.Enabled = False
    End Sub
    ''' <summary>
    ''' Each list copies its choice into the matching text box and redraws the preview; nothing is
    ''' written to the database until Button19 is pressed.
    ''' </summary>
    Private Sub List3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List3.SelectedIndexChanged
        txtfont.Text = List3.SelectedItem
        Call selCurformat(txtfont.Text, txtfontname.Text, txtfontsize.Text, curformat, LabSelR.Text, LabSelG.Text, LabSelB.Text)
    End Sub

    Private Sub List2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List2.SelectedIndexChanged
        txtfontname.Text = List2.SelectedItem
        Call selCurformat(txtfont.Text, txtfontname.Text, txtfontsize.Text, curformat, LabSelR.Text, LabSelG.Text, LabSelB.Text)
    End Sub

    Private Sub list1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles list1.SelectedIndexChanged
        txtfontsize.Text = list1.SelectedItem
        Call selCurformat(txtfont.Text, txtfontname.Text, txtfontsize.Text, curformat, LabSelR.Text, LabSelG.Text, LabSelB.Text)
    End Sub

    ''' <summary>
    ''' A click commits the colour under the cursor: it is stored in the three RGB labels and the
    ''' swatch, then the preview is redrawn from those labels.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picturebox1.MouseUp
        Dim vR, vG, vB, va As String
        Dim vColor As System.Drawing.Color
        pixX = e.X
        pixY = e.Y
        vColor = GetPixelColor()
        Dim vtemp As String
        ' GetPixel returns an unnamed colour, so ToString has the form "Color [A=255, R=12, G=34,
        ' B=56]". Each part is cut from its letter up to two characters before the next letter,
        ' then split at "=". In that example A is at index 7 and R at 14, giving "A=255" and then
        ' "255"; R gives "12", G gives "34", and B, cut up to the closing bracket, gives "56".
        vtemp = vColor.ToString
        va = vtemp.Substring(vtemp.IndexOf("A"), vtemp.IndexOf("R") - 2 - vtemp.IndexOf("A"))
        va = va.Substring(va.IndexOf("=") + 1, va.Length - (va.IndexOf("=") + 1))
        vR = vtemp.Substring(vtemp.IndexOf("R"), vtemp.IndexOf("G") - 2 - vtemp.IndexOf("R"))
        vR = vR.Substring(vR.IndexOf("=") + 1, vR.Length - (vR.IndexOf("=") + 1))
        vG = vtemp.Substring(vtemp.IndexOf("G"), vtemp.IndexOf("B") - 2 - vtemp.IndexOf("G"))
        vG = vG.Substring(vG.IndexOf("=") + 1, vG.Length - (vG.IndexOf("=") + 1))
        vB = vtemp.Substring(vtemp.IndexOf("B"), vtemp.Length - vtemp.IndexOf("B") - 1)
        vB = vB.Substring(vB.IndexOf("=") + 1, vB.Length - (vB.IndexOf("=") + 1))
        LabSelR.Text = vR
        LabSelG.Text = vG
        LabSelB.Text = vB

        LabColor.BackColor = System.Drawing.Color.FromArgb(CInt(vR), CInt(vG), CInt(vB))

        selCurformat(txtfont.Text, txtfontname.Text, txtfontsize.Text, curformat, LabSelR.Text, LabSelG.Text, LabSelB.Text)   '从PictureBox1中选择颜色到图片例子区
    End Sub

    ''' <summary>
    ''' Leaving the palette redraws the preview from the committed labels, undoing the hover colour
    ''' that MouseMove showed.
    ''' </summary>
    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picturebox1.MouseLeave
        Call selCurformat(txtfont.Text, txtfontname.Text, txtfontsize.Text, curformat, LabSelR.Text, LabSelG.Text, LabSelB.Text)
    End Sub

    ''' <summary>
    ''' Hovering previews the colour under the cursor without touching the RGB labels or swatch, so
    ''' only MouseUp changes what Button19 would save.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picturebox1.MouseMove
        Dim vR, vG, vB, va As String
        Dim vColor As System.Drawing.Color
        pixX = e.X
        pixY = e.Y
        vColor = GetPixelColor()
        Dim vtemp As String
        vtemp = vColor.ToString
        va = vtemp.Substring(vtemp.IndexOf("A"), vtemp.IndexOf("R") - 2 - vtemp.IndexOf("A"))
        va = va.Substring(va.IndexOf("=") + 1, va.Length - (va.IndexOf("=") + 1))
        vR = vtemp.Substring(vtemp.IndexOf("R"), vtemp.IndexOf("G") - 2 - vtemp.IndexOf("R"))
        vR = vR.Substring(vR.IndexOf("=") + 1, vR.Length - (vR.IndexOf("=") + 1))
        vG = vtemp.Substring(vtemp.IndexOf("G"), vtemp.IndexOf("B") - 2 - vtemp.IndexOf("G"))
        vG = vG.Substring(vG.IndexOf("=") + 1, vG.Length - (vG.IndexOf("=") + 1))
        vB = vtemp.Substring(vtemp.IndexOf("B"), vtemp.Length - vtemp.IndexOf("B") - 1)
        vB = vB.Substring(vB.IndexOf("=") + 1, vB.Length - (vB.IndexOf("=") + 1))
        ' The parsed parts are passed straight to selCurformat instead of the label values, which
        ' is what keeps this preview temporary.
        Call selCurformat(txtfont.Text, txtfontname.Text, txtfontsize.Text, curformat, vR, vG, vB)   '从PictureBox1中选择颜色到图片例子区
    End Sub
    ''' <summary>
    ''' Fills the account combo from the multidatabase table and records each account's dwname in
    ''' v_Tdestdataname. Errors from the open or query are reported through TipMsg, and the
    ''' connection is then closed.
    ''' </summary>
    Public Sub loaddatabase()
        Dim conn As ADODB.Connection
        Dim sSQL As String
        Dim i As Integer
        Dim rs As ADODB.Recordset

        Dim vlastcount As Integer
        Dim vcount As Integer
        vcount = C_acctname.Items.Count
        vlastcount = 1
        ' Items are removed from the end: with 3 items, i = 1, 2, 3 removes indexes 2, 1, 0, so no
        ' index shifts under the loop. With an empty combo the loop does not run.
        For i = vlastcount To vcount
            C_acctname.Items.Remove(C_acctname.Items(vcount - i))
        Next
        C_acctname.Text = ""
        On Error GoTo L1
        conn = New ADODB.Connection
        ' conndest is overwritten here with conndw, and btnPreview_Click later passes conndest on,
        ' so it uses whatever this call last set.
        conndest = conndw
        conn.Open(conndest)
        sSQL = "select acctname,databasename,sourceservername,sourceuserpass,dwname,period from multidatabase"
        rs = conn.Execute(sSQL)
        If rs.EOF = False Then
            rs.MoveFirst()
            ' The first account's name is shown as the combo text before the loop adds it as an
            ' item too.
            C_acctname.Text = Trim(rs.Fields(0).Value.ToString())
            i = 1
            Do Until rs.EOF = True
                C_acctname.Items.Add(Trim(rs.Fields(0).Value.ToString()))
                ' Column 4 of the select list is dwname. Past 1000 rows the array index goes out
                ' of range and the error handler reports it, leaving the rows read so far in
                ' place.
                v_Tdestdataname(i) = Trim(rs.Fields(4).Value.ToString())
                rs.MoveNext()
                i = i + 1
            Loop
        End If
' Shared exit for success and error: the connection is closed only if it exists and its state has
' the open bit, so a failed Open does not raise a second error here.
L0:
        rs = Nothing
        If conn IsNot Nothing AndAlso (conn.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then conn.Close()
        conn = Nothing
        Exit Sub
L1:
        TipMsg(Err.Description, Tips.错误)
        ' Resume L0 clears the error state and runs the cleanup above.
        Resume L0

    End Sub
    Private Sub ToolStripMenuItem关闭_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem关闭.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts Word through late-bound COM, makes it visible, opens a fixed report document, and
    ''' asks a powerbi.wordreport COM object to build the cover on it using fixed title, period and
    ''' organisation labels plus the conndest connection text.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Dim appword As Object
        Dim oDoc As Object

        appword = CreateObject("Word.Application")
        appword.Visible = True
        appword.documents.open("C:\powerbi\report\report.doc")   '打开操作

        oDoc = CreateObject("powerbi.wordreport")

        '建立封面
        oDoc.createcover(appword, "报告标题", "[2008].[06]", "机构名称", conndest)
    End Sub

    Private Sub C_acctname_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_acctname.Click

    End Sub
End Class
