' The image component of the report designer (rp_design): rp_design names it rp_image.rp_image,
' adds an Image item for it to the body and on save writes its image, SizeMode and name back
' through PowerbiRptModify.addimage. Unlike the other components, which have projects of their
' own, it is defined here, in its own namespace.
Namespace Global.rp_image
    Public Class rp_image
        Inherits PictureBox

        Public Sub New()
            BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            Size = New Size(100, 100)
        End Sub
    End Class
End Namespace
