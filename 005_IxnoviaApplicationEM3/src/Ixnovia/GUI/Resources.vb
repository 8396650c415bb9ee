Namespace Global.Ixnovia.GUI.Resources

    ''' <summary>The program's 32x32 tool bar images. The art is missing: each image is a blank placeholder.</summary>
    Public NotInheritable Class Images32
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Changes As Bitmap = Blank(32)
        Public Shared ReadOnly Property Close As Bitmap = Blank(32)
        Public Shared ReadOnly Property Convert As Bitmap = Blank(32)
        Public Shared ReadOnly Property Copy As Bitmap = Blank(32)
        Public Shared ReadOnly Property DecreasePosition As Bitmap = Blank(32)
        Public Shared ReadOnly Property Delete As Bitmap = Blank(32)
        Public Shared ReadOnly Property Directory As Bitmap = Blank(32)
        Public Shared ReadOnly Property Excel As Bitmap = Blank(32)
        Public Shared ReadOnly Property ExportB As Bitmap = Blank(32)
        Public Shared ReadOnly Property FilterError As Bitmap = Blank(32)
        Public Shared ReadOnly Property GreenDot As Bitmap = Blank(32)
        Public Shared ReadOnly Property Help As Bitmap = Blank(32)
        Public Shared ReadOnly Property ImportB As Bitmap = Blank(32)
        Public Shared ReadOnly Property IncreasePosition As Bitmap = Blank(32)
        Public Shared ReadOnly Property Info As Bitmap = Blank(32)
        Public Shared ReadOnly Property InvoiceItems As Bitmap = Blank(32)
        Public Shared ReadOnly Property LicenseFile As Bitmap = Blank(32)
        Public Shared ReadOnly Property Link As Bitmap = Blank(32)
        Public Shared ReadOnly Property ListDetails As Bitmap = Blank(32)
        Public Shared ReadOnly Property ListItem As Bitmap = Blank(32)
        Public Shared ReadOnly Property Menue As Bitmap = Blank(32)
        Public Shared ReadOnly Property [New] As Bitmap = Blank(32)
        Public Shared ReadOnly Property NextRecord As Bitmap = Blank(32)
        Public Shared ReadOnly Property PackData As Bitmap = Blank(32)
        Public Shared ReadOnly Property PdfFile As Bitmap = Blank(32)
        Public Shared ReadOnly Property Period As Bitmap = Blank(32)
        Public Shared ReadOnly Property PreviousRecord As Bitmap = Blank(32)
        Public Shared ReadOnly Property Print As Bitmap = Blank(32)
        Public Shared ReadOnly Property RemoteMaintenance As Bitmap = Blank(32)
        Public Shared ReadOnly Property RemoveError As Bitmap = Blank(32)
        Public Shared ReadOnly Property RemoveFilter As Bitmap = Blank(32)
        Public Shared ReadOnly Property Save As Bitmap = Blank(32)
        Public Shared ReadOnly Property ShowInvoice As Bitmap = Blank(32)
        Public Shared ReadOnly Property TextFile As Bitmap = Blank(32)
        Public Shared ReadOnly Property Undo As Bitmap = Blank(32)
        Public Shared ReadOnly Property UnpackData As Bitmap = Blank(32)
        Public Shared ReadOnly Property WindowOnePane As Bitmap = Blank(32)
        Public Shared ReadOnly Property WindowThreePanes As Bitmap = Blank(32)
        Public Shared ReadOnly Property ZoomIn As Bitmap = Blank(32)
        Public Shared ReadOnly Property ZoomOut As Bitmap = Blank(32)

        Friend Shared Function Blank(size As Integer) As Bitmap
            Dim image As New Bitmap(size, size)
            image.MakeTransparent()
            Return image
        End Function
    End Class

    ''' <summary>The program's 16x16 status images (blank placeholders).</summary>
    Public NotInheritable Class Images16
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property GreenDot As Bitmap = Images32.Blank(16)
        Public Shared ReadOnly Property RedDot As Bitmap = Images32.Blank(16)
        Public Shared ReadOnly Property YellowDot As Bitmap = Images32.Blank(16)
    End Class

    ''' <summary>The maker's colours.</summary>
    Public NotInheritable Class Colors
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property IxnoviaRed As Color = Color.FromArgb(196, 18, 48)
        Public Shared ReadOnly Property IxnoviaRedLightShining As Color = Color.FromArgb(250, 226, 230)
    End Class
End Namespace
