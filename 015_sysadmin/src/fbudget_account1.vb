' 费用中心预算科目设置 (opened by the menu 预算分析设置 > 费用中心预算科目设置): fbudget_account's editor on the subjects
' fbudget_data offers as 预算科目2 (t_Accountbudget1, budget rows with facctcls '2').
Partial Friend Class fbudget_account1
    Inherits fbudget_account

    Public Sub New()
        MyBase.New()
        Me.Text = "费用中心预算科目设置"
        accttable = "t_Accountbudget1"
        acctclsid = "2"
    End Sub
End Class
