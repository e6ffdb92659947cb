' The report tree's image indexes that rp_modify_datasets passes to treenode_add, as
' rp_modify.loadreport gives them (dataset 9, field/query 10).
Public Class GlacialTree
    Public Enum ImageIndexes
        数据集 = 9
        文本 = 10
    End Enum
End Class
