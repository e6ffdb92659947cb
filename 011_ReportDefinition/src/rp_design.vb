' Writes the layout on the first design surface back into the RDL report held by modify_object,
' then publishes it. Saving runs in two passes. First, report body items with no matching
' component on the surface are deleted. Then each component is matched to its report item by the
' name stored in its Tag, and that item's type-specific settings, size and position are copied
' from the control. The finally block always refreshes modify_object's report, body list and tree
' node, even after a failure.
Imports Microsoft.ReportingServices.RdlObjectModel
Imports System.ComponentModel.Design

Partial Public Class rp_design
    Inherits Form

    ''' <summary>
    ''' Holds the designer surfaces. Only DesignSurfaces(0) is read when saving.
    ''' </summary>
    Friend _DesignManager As DesignSurfaceManager
    Public report1 As Microsoft.ReportingServices.RdlObjectModel.Report
    Public bodylist

    ''' <summary>
    ''' Supplies the report, its path, the rs value passed to publishing, and the tree node that is
    ''' refreshed after every save attempt.
    ''' </summary>
    Public modify_object As rp_modify

    Private Sub 保存SToolStripButton_Click(sender As Object, e As EventArgs)
        Try
            report1 = modify_object.report
            ' Runs backwards because delobject can remove items. Counting down keeps the indices
            ' that are still to be visited valid.
            For i = report1.body.ReportItems.count - 1 To 0 Step -1
                Dim found As Boolean = False
                For j = 0 To _DesignManager.DesignSurfaces(0).ComponentContainer.Components.count - 1
                    Dim control1 As Object = _DesignManager.DesignSurfaces(0).ComponentContainer.Components.Item(j)
                    ' A component whose Tag is Nothing never counts as a match, so it cannot keep
                    ' a report item alive.
                    If Not control1.tag Is Nothing Then
                        If report1.body.reportitems(i).name = control1.tag.name Then
                            found = True
                            Exit For
                        End If
                    Else

                    End If
                Next

                ' No component's Tag name equals this item's name, so the item is removed from the
                ' body.
                If found = False Then
                    report1 = public_rpt.powerbirptmodify.delobject(report1, report1.body.ReportItems(i).Name, modify_object.reportpath)
                End If

            Next
            For i = 0 To _DesignManager.DesignSurfaces(0).ComponentContainer.Components.Count - 1
                Dim ctrl As Object = _DesignManager.DesignSurfaces(0).ComponentContainer.Components.Item(i)
                Dim component As System.ComponentModel.IComponent = _DesignManager.DesignSurfaces(0).ComponentContainer.Components.Item(i)


                ' This is always the first component, whatever i is. Its size sets the body height
                ' and the report width further down.
                Dim cc As Object = _DesignManager.DesignSurfaces(0).ComponentContainer.Components.Item(0)

                Dim c As Control = TryCast(cc, Control)

                For j = 0 To report1.body.ReportItems.count - 1
                    If Not ctrl.tag Is Nothing Then
                        If report1.body.reportitems(j).name = ctrl.tag.name Then
                            ' The item takes the control's current name before the type-specific
                            ' saves. Those saves are keyed by ctrl.name.
                            report1.body.reportitems(j).name = ctrl.name
                            If report1.body.reportitems(j).gettype.Name = "Image" Then
                                ' The image item is replaced with the ReportItem built by addimage
                                ' from the control's image, name and SizeMode.
                                report1.body.reportitems(j) = CType(public_rpt.powerbirptmodify.addimage(report1, ctrl.image, ctrl.name, ctrl.SizeMode), ReportItem)
                            ElseIf report1.body.reportitems(j).gettype.Name = "GaugePanel" Then
                                '先读取所有的仪表配置
                                Dim gaugelist = savegauge(ctrl, public_rpt.powerbirptmodify.readgaugepanel(report1.body.ReportItems(j)))

                                ' The gauge settings merge the control's values with the ones
                                ' already read from this item. The panel is then written back into
                                ' the whole report.
                                report1 = public_rpt.powerbirptmodify.savegaugepanel(report1, gaugelist)


                            ElseIf report1.body.reportitems(j).gettype.Name = "Chart" Then
                                Dim chartlist = savechartdesign(ctrl)
                                report1 = public_rpt.powerbirptmodify.savechart(report1, chartlist)
                                Dim g As Object = 1
                            ElseIf report1.body.reportitems(j).gettype.Name = "Textbox" Then
                                Dim textboxlist1 = savetextboxdesign(ctrl)
                                ' The text, style and format arguments are taken from fixed
                                ' positions in the nested lists returned by savetextboxdesign.
                                report1 = public_rpt.powerbirptmodify.modifybody_textbox(report1, ctrl.tag.name, ctrl.name, textboxlist1.Item(0).item(2), textboxlist1.Item(0).item(3), textboxlist1.Item(0).item(4), textboxlist1.Item(1), textboxlist1.Item(2), textboxlist1.Item(3), textboxlist1.Item(2).item(0).item(0).item(1))


                            ElseIf report1.body.reportitems(j).gettype.Name = "Tablix" Then
                                Dim tablixlist = savetablixdesign(ctrl)
                                ' The base tablix settings are saved first, then the filters,
                                ' using the second list from savetablixdesign.
                                report1 = public_rpt.powerbirptmodify.modifybody_tablix_base(report1, ctrl.name, tablixlist(0).item(2))
                                report1 = public_rpt.powerbirptmodify.savebody_tablix_filter(report1, ctrl.name, tablixlist.item(1))


                            End If
                            If report1.body.reportitems(j).gettype.Name = "Tablix" Then
                                ' Tablix size goes through savetablixsize, not the Width and
                                ' Height properties. Note that height is passed before width.
                                report1.body.ReportItems(j) = public_rpt.powerbirptmodify.savetablixsize(report1.body.ReportItems(j), New ReportSize(PowerbiPublicForm.unitconvert(ctrl.Height), SizeTypes.Cm), New ReportSize(PowerbiPublicForm.unitconvert(ctrl.Width), SizeTypes.Cm))
                            Else
                                report1.body.ReportItems(j).width = New ReportSize(PowerbiPublicForm.unitconvert(ctrl.Width), SizeTypes.Cm)
                                report1.body.ReportItems(j).height = New ReportSize(PowerbiPublicForm.unitconvert(ctrl.Height), SizeTypes.Cm)
                            End If
                            ' Position and size are converted with unitconvert and stored in
                            ' centimetres.
                            report1.body.ReportItems(j).left = New ReportSize(PowerbiPublicForm.unitconvert(ctrl.left), SizeTypes.Cm)
                            report1.body.ReportItems(j).top = New ReportSize(PowerbiPublicForm.unitconvert(ctrl.top), SizeTypes.Cm)

                        End If
                    Else

                    End If


                Next

                ' This is recalculated on every outer iteration from the same first component, so
                ' the final value does not depend on the loop.
                report1.Body.Height = New ReportSize(PowerbiPublicForm.unitconvert(cc.Height), SizeTypes.Cm)
                report1.Width = New ReportSize(PowerbiPublicForm.unitconvert(cc.Width), SizeTypes.Cm)
            Next

            If Not report1 Is Nothing Then
                ' Publishing is skipped when report1 is Nothing.
                public_rpt.powerbirptmodify.publishreportdefinition(modify_object.rs, report1, modify_object.reportpath)
                MsgBox("保存成功！", , "温馨提示！")
            End If

        Catch ex As Exception
            ' Any exception stops the save and is shown in a message box instead of being
            ' rethrown.
            MsgBox(ex.Message, , "温馨提示！")
        Finally
            ' This runs after both success and failure. After a failure, modify_object receives
            ' whatever state report1 had reached.
            modify_object.report = report1
            modify_object.bodylist = public_rpt.powerbirptmodify.readbody(report1)
            modify_object.loadreportbody(modify_object.bodysNode)
            modify_object.bodysNode.Expand()
        End Try



    End Sub




    Private Sub 退出XToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Closes the designer without saving.
        Me.Close()
    End Sub

End Class
