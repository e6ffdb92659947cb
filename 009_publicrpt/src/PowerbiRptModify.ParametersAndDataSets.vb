' Edits an in-memory RDL report object model: its parameters, datasets, and the body tablixes.
' Each function returns the report it was given, or Nothing when a name clashes or an error is
' caught; a message box tells the user in both cases. The add functions append a bare parameter or
' dataset and then call the matching modify function, so the real mapping from the loosely typed
' List(Of Object) arguments sits in modifyparameters and modifydatasets. The delete functions and
' adddatasets then publish the changed definition through PublishReportDefinition with
' public_rs2010 and the given report path; the modify and tablix functions only change the object
' in memory.
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports Microsoft.ReportingServices.RdlExpressions
Imports Microsoft.SqlServer.ReportingServices2010
Imports System.Web.Services.Protocols


Partial Public Class PowerbiRptModify



    '**********************************报表参数设计************本部分算法经过验证，没有问题*****************
    Public Shared Function modifyparameters(ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report, ByVal oldparametersname As String, ByVal parametersname As String, ByVal prompt As String, ByVal parameterstype As Microsoft.ReportingServices.RdlObjectModel.DataTypes, ByVal ishidden As Boolean, ByVal isnullable As Boolean, ByVal ismultivalue As Boolean, ByVal defaultvalues As List(Of Object), ByVal validvalues As List(Of Object)) As Microsoft.ReportingServices.RdlObjectModel.Report

        ' Index used to write back into ReportParameters by position.
        Dim i As Integer

        ' Rejects a rename onto a name another parameter already uses; the second test excludes
        ' the parameter being edited, so keeping its own name passes. For example, renaming "A" to
        ' "B" while "B" exists returns Nothing before anything is changed.
        For Each aa In m_report.ReportParameters
            If aa.Name = parametersname And aa.Name <> oldparametersname Then
                MsgBox("已存在同名参数！", MsgBoxStyle.OkOnly, "温馨提示！")
                Return Nothing
            End If

        Next


       
            ' Every parameter named oldparametersname is rewritten; if none matches, the report
            ' comes back unchanged.
            For i = 0 To m_report.ReportParameters.Count - 1

                If m_report.ReportParameters(i).Name = oldparametersname Then


                    '新参数名称
                    m_report.ReportParameters(i).Name = parametersname
                    'modify prompt
                    Dim reportexpression As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression
                    ' The prompt text is stored as the expression string of a new
                    ' ReportExpression, replacing any previous prompt.
                    reportexpression.Expression = prompt
                    m_report.ReportParameters(i).Prompt = reportexpression

                    'datatype
                    m_report.ReportParameters(i).DataType = parameterstype
                    m_report.ReportParameters(i).Hidden = ishidden
                    m_report.ReportParameters(i).Nullable = isnullable
                    m_report.ReportParameters(i).MultiValue = ismultivalue


                    '*********************************************************************

                    '*****************DefaultValue test已经测试通过
                    If defaultvalues IsNot Nothing Then
                        ' defaultvalues is a two-item list: item 0 is a mode flag, where 0 means
                        ' the default comes from a dataset, and item 1 is a list holding the
                        ' dataset name at 0 and the value field at 1. Any other flag value is
                        ' treated as a list of literal values.
                        If defaultvalues(0) = 0 Then
                            '来源于数据集的默认值
                            Dim defaultvalue1 As New Microsoft.ReportingServices.RdlObjectModel.DefaultValue
                            Dim datasetreference1 As New Microsoft.ReportingServices.RdlObjectModel.DataSetReference
                            ' Members of item 1 are reached by late binding, because the outer
                            ' list is List(Of Object).
                            datasetreference1.ValueField = defaultvalues(1).item(1)
                            datasetreference1.DataSetName = defaultvalues(1).item(0)
                            defaultvalue1.DataSetReference = datasetreference1
                            m_report.ReportParameters(i).DefaultValue = defaultvalue1
                        Else
                            '来自于非数据集的默认值
                            Dim defaultvalue1 As New Microsoft.ReportingServices.RdlObjectModel.DefaultValue

                            ' Each element of defaultvalues(1) becomes one literal value
                            ' expression; for example ("1","2") gives two default values. An empty
                            ' list yields a DefaultValue with no values.
                            For k As Integer = 0 To defaultvalues(1).count - 1

                                ' Keeps this default literal-only, so it carries no dataset
                                ' reference alongside the values.
                                defaultvalue1.DataSetReference = Nothing

                                Dim reportexpression1 As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression
                                reportexpression1.Expression = defaultvalues(1).item(k)
                                defaultvalue1.Values.Add(reportexpression1)

                            Next

                            m_report.ReportParameters(i).DefaultValue = defaultvalue1

                        End If
                    Else
                        ' Passing Nothing for defaultvalues removes any existing default; the new
                        ' object is replaced by Nothing straight away.
                        Dim defaultvalue2 As New Microsoft.ReportingServices.RdlObjectModel.DefaultValue
                        defaultvalue2 = Nothing
                        m_report.ReportParameters(i).DefaultValue = defaultvalue2
                    End If

                    '****************************************************************


                    '*****************可选值设置
                    If validvalues IsNot Nothing Then
                        ' validvalues uses the same flag layout as defaultvalues. For a dataset
                        ' source, item 1 holds the dataset name at 0, the value field at 1 and the
                        ' label field at 2.
                        If validvalues(0) = 0 Then
                            '可选值来源于数据集
                            Dim validvalues1 As New Microsoft.ReportingServices.RdlObjectModel.ValidValues
                            Dim datasetreference2 As New Microsoft.ReportingServices.RdlObjectModel.DataSetReference
                            datasetreference2.ValueField = validvalues(1).item(1)
                            datasetreference2.DataSetName = validvalues(1).item(0)
                            datasetreference2.LabelField = validvalues(1).item(2)

                            validvalues1.DataSetReference = datasetreference2
                            m_report.ReportParameters(i).ValidValues = validvalues1

                        Else
                            '手工设置可选值
                            Dim validvalues2 As New Microsoft.ReportingServices.RdlObjectModel.ValidValues

                            '参数可选值来自于手工设置时，DataSetReference必须为Nothing，否则，会出现错误。因为手工设置可选值时，不
                            '能引入参数值
                            validvalues2.DataSetReference = Nothing

                            ' For manual values, validvalues(1) is a flat list of value and label
                            ' pairs: item 2k is the value and item 2k+1 is its label. With
                            ' ("1","North","2","South"), 4/2-1 = 1, so k runs 0 and 1 and gives
                            ' two entries.
                            For k As Integer = 0 To validvalues(1).count / 2 - 1
                                '对于每一个可选值
                                Dim parametervalue1 As New Microsoft.ReportingServices.RdlObjectModel.ParameterValue
                                ' Dim with As New on two names creates two separate expression
                                ' objects, so the value and the label do not share one instance.
                                Dim reportexpression2, reportexpression3 As New Microsoft.ReportingServices.RdlObjectModel.ReportExpression
                                reportexpression2.Expression = validvalues(1).item(k * 2)
                                reportexpression3.Expression = validvalues(1).item(k * 2 + 1)
                                parametervalue1.Label = reportexpression3
                                parametervalue1.Value = reportexpression2

                                ' Entries are added in list order, which is the order the choices
                                ' appear in.
                                validvalues2.ParameterValues.Add(parametervalue1)
                            Next

                            m_report.ReportParameters(i).ValidValues = validvalues2

                        End If
                    Else
                        ' Nothing for validvalues clears any existing valid-value list.
                        Dim validvalues3 As New Microsoft.ReportingServices.RdlObjectModel.ValidValues
                        validvalues3 = Nothing
                        m_report.ReportParameters(i).ValidValues = validvalues3


                    End If

                End If
            Next

            ' Returns the same report instance that was modified in place.
            Return m_report

    

End Function

    '在reportitems中增加一个新的参数
    Public Shared Function addparameters(ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report, ByVal parametersname As String, ByVal prompt As String, ByVal parameterstype As Microsoft.ReportingServices.RdlObjectModel.DataTypes, ByVal ishidden As Boolean, ByVal isnullable As Boolean, ByVal ismultivalue As Boolean, ByVal defaultvalues As List(Of Object), ByVal validvalues As List(Of Object)) As Microsoft.ReportingServices.RdlObjectModel.Report

        '定义一个参数
        Dim reportparameter As New Microsoft.ReportingServices.RdlObjectModel.ReportParameter
        ' The new parameter gets only its name here; modifyparameters fills in its prompt, type,
        ' flags, default and valid values.
        reportparameter.Name = parametersname


        ' The duplicate check runs before the add, so a clash leaves the report untouched.
        For i = 0 To m_report.ReportParameters.Count - 1

            If m_report.ReportParameters(i).Name = parametersname Then

                MsgBox("已存在同名参数！", MsgBoxStyle.OkOnly, "温馨提示！")
                Return Nothing

            End If
        Next

        ' Appended at the end of the list, so the new parameter follows the existing ones.
        m_report.ReportParameters.Add(reportparameter)

        ' Old and new names are the same, so the clash test in modifyparameters never fires, and
        ' its loop finds the parameter just added.
        Return modifyparameters(m_report, parametersname, parametersname, prompt, parameterstype, ishidden, isnullable, ismultivalue, defaultvalues, validvalues)

    End Function


    '删除一个参数*********************测试通过
    Public Shared Function delparameters(ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report, ByVal parametersname As String, ByVal reportpath As String) As Microsoft.ReportingServices.RdlObjectModel.Report

        Try

            ' Placeholder that is replaced by a match; if several parameters share the name, the
            ' last one found is removed.
            Dim selectedparameters As New Microsoft.ReportingServices.RdlObjectModel.ReportParameter
            For Each parameter3 In m_report.ReportParameters
                If parameter3.Name = parametersname Then
                    selectedparameters = parameter3
                End If
            Next

            m_report.ReportParameters.Remove(selectedparameters)

            ' The change is published to the server before returning. An exception from the
            ' lookup, the removal or publishing shows its message and returns Nothing, even when
            ' the removal has already changed m_report in memory.
            PublishReportDefinition(public_rs2010, m_report, reportpath)

            Return m_report

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "温馨提示！")
            Return Nothing
        End Try
    End Function

    '********************************数据集设计**********************************************

    '遍历所有的数据集**********************************************Successfully
    Public Shared Function readDataSets(ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report) As List(Of Object)

        ' These hold the per-dataset strings for the current loop pass.
        Dim datasetname, datasource, command As String
        datasetname = Nothing
        datasource = Nothing
        command = Nothing

        ' Result shape: one entry per dataset, in report order. Each entry is a three-item list:
        ' [data source, name, command text], then a list of fields, then the filters from
        ' getfilters.
        Dim datasetslist As New List(Of Object)

        '遍历所有的数据集
        For i As Integer = 0 To m_report.DataSets.Count - 1
            Dim jihelist As New List(Of Object)

            Dim dataandfieldlist As New List(Of String)
            ' The name is read through DataSetBase, the same cast used when datasets are renamed
            ' or created.
            datasetname = CType(m_report.DataSets(i), Microsoft.ReportingServices.RdlObjectModel.DataSetBase).Name
            ' Only the expression text of the command is returned.
            command = CType(m_report.DataSets(i).Query, Microsoft.ReportingServices.RdlObjectModel.QueryBase).CommandText.Expression
            datasource = m_report.DataSets(i).Query.DataSourceName

            dataandfieldlist.Add(datasource)
            dataandfieldlist.Add(datasetname)
            dataandfieldlist.Add(command)

            Dim fieldslist As New List(Of Object)

            '数据集的字段遍历
            For k As Integer = 0 To m_report.DataSets(i).Fields.Count - 1
                Dim fields1 As New List(Of String)
                Dim fieldname, fielddataname, fieldtype1, fieldexpression As Object
                ' Each field becomes a four-item list: Name, DataField, TypeName,
                ' DefaultAggregateExpression, in that order.
                fieldname = m_report.DataSets(i).Fields(k).Name
                fielddataname = m_report.DataSets(i).Fields(k).DataField
                fieldtype1 = m_report.DataSets(i).Fields(k).TypeName
                fieldexpression = m_report.DataSets(i).Fields(k).DefaultAggregateExpression
                fields1.Add(fieldname)
                fields1.Add(fielddataname)
                fields1.Add(fieldtype1)
                fields1.Add(fieldexpression)
                fieldslist.Add(fields1)

            Next

            '数据集的filter遍历

            Dim filterslist As New List(Of Object)
            ' The filter list shape is whatever getfilters returns for this dataset.
            filterslist = getfilters(m_report.DataSets(i))
            jihelist.Add(dataandfieldlist)
            jihelist.Add(fieldslist)
            jihelist.Add(filterslist)
            datasetslist.Add(jihelist)
        Next

        Return datasetslist


    End Function

    Public Shared Function modifydatasets(ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report, ByVal olddatasetname As String, ByVal datasourcename As String, ByVal datasetname As String, ByVal querytxt As String, ByVal fieldslist As List(Of Object), ByVal filterslist As List(Of Object)) As Microsoft.ReportingServices.RdlObjectModel.Report


        ' Same clash rule as for parameters: another dataset may not already hold the new name,
        ' but keeping the old name is allowed.
        For Each a As Microsoft.ReportingServices.RdlObjectModel.DataSet In m_report.DataSets
            If CType(a, Microsoft.ReportingServices.RdlObjectModel.DataSetBase).Name = datasetname And CType(a, Microsoft.ReportingServices.RdlObjectModel.DataSetBase).Name <> olddatasetname Then
                MsgBox("已存在同名数据集！", MsgBoxStyle.OkOnly, "温馨提示！")
                Return Nothing
            End If
        Next


            ' Only datasets named olddatasetname are rewritten; no match leaves the report
            ' unchanged.
            For i As Integer = 0 To m_report.DataSets.Count - 1

                If CType(m_report.DataSets(i), Microsoft.ReportingServices.RdlObjectModel.DataSetBase).Name = olddatasetname Then

                    '数据集名称字段更新
                    CType(m_report.DataSets(i), Microsoft.ReportingServices.RdlObjectModel.DataSetBase).Name = datasetname

                    '更新联动表格数据集
                    correctdataset(m_report, olddatasetname, datasetname)

                    '****update query******
                    Dim query As New Microsoft.ReportingServices.RdlObjectModel.Query
                    ' The query string is converted into the CommandText expression.
                    CType(query, Microsoft.ReportingServices.RdlObjectModel.QueryBase).CommandText = querytxt
                    query.DataSourceName = datasourcename
                    ' The whole Query object is replaced, so only the command text and the data
                    ' source name survive; any other query settings on the dataset are dropped.
                    m_report.DataSets(i).Query = query

                    '先清除所有的Fileds，再加入新的Fields
                    m_report.DataSets(i).Fields.Clear()

                    ' Fields are rebuilt from fieldslist in order, using item 0 as Name and item 1
                    ' as DataField. The type and aggregate items that readDataSets returns are not
                    ' written back.
                    For k As Integer = 0 To fieldslist.Count - 1
                        Dim field1 As New Microsoft.ReportingServices.RdlObjectModel.Field
                        field1.Name = fieldslist(k).Item(0)
                        field1.DataField = fieldslist(k).Item(1)
                        m_report.DataSets(i).Fields.Add(field1)
                    Next

                    ' Filters on the dataset are then set from filterslist through modifyfilters.
                    modifyfilters(m_report.DataSets(i), filterslist)
                End If
            Next

            ' Returns the same report instance, modified in place.
            Return m_report

    End Function

    '增加一个数据集***********************************
    Public Shared Function adddatasets(ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report, ByVal reportpath As String, ByVal datasourcename As String, ByVal datasetname As String, ByVal querytxt As String, ByVal fieldslist As List(Of Object), ByVal filterslist As List(Of Object)) As Microsoft.ReportingServices.RdlObjectModel.Report
        Try


            Dim a As New Microsoft.ReportingServices.RdlObjectModel.Report

            ' a now refers to the caller's report, so every change below is made to m_report
            ' itself; the Report created on the line above is discarded.
            a = m_report
            Dim dataset1 As New Microsoft.ReportingServices.RdlObjectModel.DataSet
            ' The dataset is named before the clash check, but it is added only after the check
            ' passes.
            CType(dataset1, Microsoft.ReportingServices.RdlObjectModel.DataSetBase).Name = datasetname

            For k As Integer = 0 To m_report.DataSets.Count - 1
                If CType(a.DataSets(k), Microsoft.ReportingServices.RdlObjectModel.DataSetBase).Name = datasetname Then
                    MsgBox("已存在同名数据集！", MsgBoxStyle.OkOnly, "温馨提示！")
                    Return Nothing

                End If
            Next

            ' An empty dataset is added first so that modifydatasets can find it by name.
            a.DataSets.Add(dataset1)

            ' Passing the same name as old and new fills in the query, fields and filters without
            ' the rename clash test firing.
            a = modifydatasets(a, datasetname, datasourcename, datasetname, querytxt, fieldslist, filterslist)

            ' Publishes the new definition; any exception, including one from publishing, is
            ' caught below and returns Nothing.
            PublishReportDefinition(public_rs2010, a, reportpath)
            Return a

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "温馨提示")
            Return Nothing
        End Try
    End Function


    '删除一个数据集
    Public Shared Function deldatasets(ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report, ByVal datasetname As String, ByVal reportpath As String) As Microsoft.ReportingServices.RdlObjectModel.Report

        Try


            ' Placeholder replaced by the last dataset whose name matches.
            Dim selecteddataset As New Microsoft.ReportingServices.RdlObjectModel.DataSet
            For Each dataset3 In m_report.DataSets
                If CType(dataset3, Microsoft.ReportingServices.RdlObjectModel.DataSetBase).Name = datasetname Then
                    selecteddataset = dataset3
                End If
            Next

            m_report.DataSets.Remove(selecteddataset)

            ' Publishes the report after the removal, as delparameters does.
            PublishReportDefinition(public_rs2010, m_report, reportpath)

            Return m_report

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "温馨提示！")
            Return Nothing
        End Try
    End Function

    '*************************************tablix设计**********************本部分算法测试通过**************************************************************

    'tablix的设计
    '(1)tablix的过滤条件，和datset的过滤条件一样，可以遍历，设计和保存，调用的都是DataRegion的Filters

    Public Shared Function savebody_tablix_filter(ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report, _
                                                        ByVal oldtablixname As String, _
                                                        ByVal filterslist As List(Of Object)) _
                                                    As Microsoft.ReportingServices.RdlObjectModel.Report

        ' Searches only the top-level body items, matching on the runtime type name "Tablix" and
        ' the item name. Every match has its filters set through modifyfilters.
        For i = 0 To m_report.Body.ReportItems.Count - 1
            If m_report.Body.ReportItems(i).GetType().Name = "Tablix" And m_report.Body.ReportItems(i).Name = oldtablixname Then
                modifyfilters(m_report.Body.ReportItems(i), filterslist)
            End If
        Next

        Return m_report
    End Function

    '(2)修改Tablix的基本属性
    Public Shared Function modifybody_tablix_base(ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report, _
                                       ByVal oldtablixname As String, _
                                        ByVal DataSetName As String) _
                                      As Microsoft.ReportingServices.RdlObjectModel.Report

        For i = 0 To m_report.Body.ReportItems.Count - 1
            If m_report.Body.ReportItems(i).GetType().Name = "Tablix" And m_report.Body.ReportItems(i).Name = oldtablixname Then
                '更新tablix修改
                Dim tablix As Microsoft.ReportingServices.RdlObjectModel.Tablix = m_report.Body.ReportItems(i)
                tablix.DataSetName = DataSetName
                ' Writes back the same reference, so the collection is left as it was apart from
                ' the new dataset name.
                m_report.Body.ReportItems(i) = tablix
            End If
        Next

        Return m_report
    End Function

    '(3)tablix的detail数据
    Public Shared Function addbody_tablix_detail(ByVal m_report As Microsoft.ReportingServices.RdlObjectModel.Report, _
                                                 ByVal oldtablixname As String, _
                                                 ByVal detaillist As List(Of Object)) As Microsoft.ReportingServices.RdlObjectModel.Report


        ' detaillist is indexed by row and then by cell, in step with TablixRows and TablixCells;
        ' it needs at least as many rows and cells as the tablix.
        For i = 0 To m_report.Body.ReportItems.Count - 1
            If m_report.Body.ReportItems(i).GetType().Name = "Tablix" And m_report.Body.ReportItems(i).Name = oldtablixname Then
                Dim tablix As Microsoft.ReportingServices.RdlObjectModel.Tablix = m_report.Body.ReportItems(i)

                '按照行列顺序增加textbox
                For nk As Integer = 0 To tablix.TablixBody.TablixRows.Count - 1

                    '增加每行新对象
                    Dim tabcell1 As New List(Of Object)

                    For k As Integer = 0 To tablix.TablixBody.TablixRows.Item(nk).TablixCells.Count - 1

                        ' This fresh textbox is used only as a starting value. It is replaced when
                        ' the cell has contents, and cells without contents are left unchanged.
                        Dim celllist As New List(Of Object)
                        Dim textbox2 As New Microsoft.ReportingServices.RdlObjectModel.Textbox
                        textbox2.CanGrow = True
                        textbox2.CanShrink = True

                        If tablix.TablixBody.TablixRows.Item(nk).TablixCells.Item(k).CellContents IsNot Nothing Then
                            ' The cell's report item is taken as a Textbox.
                            textbox2 = tablix.TablixBody.TablixRows.Item(nk).TablixCells.Item(k).CellContents.ReportItem

                            '说明textbox不空，已经存在
                            Dim textboxlist As New List(Of Object)
                            ' The current textbox settings are read so the value at item 0,
                            ' position 1 of that list can be kept when the textbox is rewritten.
                            textboxlist = gettextbox(textbox2)
                            '修改,detaillist(nk).item(k)
                            With detaillist(nk).item(k)
                                ' The rebuilt textbox from modifytextbox becomes the cell's report
                                ' item, in place of the one read above.
                                tablix.TablixBody.TablixRows.Item(nk).TablixCells.Item(k).CellContents.ReportItem = modifytextbox(textbox2, _
                                                              textboxlist.Item(0).item(1), _
                                                               .Item(0).item(2), _
                                                               .Item(0).item(3), _
                                                               .Item(0).item(4), _
                                                               .Item(1), _
                                                               .Item(2), _
                                                               Nothing, _
                                                               Nothing)
                            End With

                            Dim tabcell2 As New Microsoft.ReportingServices.RdlObjectModel.TablixCell

                        End If
                    Next

                   

                Next


            End If
        Next

        ' Returns the same report instance; a tablix name with no match leaves it unchanged.
        Return m_report
    End Function


    'end of tablix
End Class
