Namespace Global.CustomControl1

    ''' <summary>
    ''' The path box: a ComboBox filled from path.txt.
    ''' </summary>
    Public Class MyComboBox
        Inherits System.Windows.Forms.ComboBox
    End Class

    ''' <summary>
    ''' A drive space label: it keeps the drive it shows, its background colour and its tooltip.
    ''' </summary>
    Public Class MyLabel
        Inherits System.Windows.Forms.Label

        Private dirText As String = ""
        Private toolTips As New System.Windows.Forms.ToolTip

        Public Sub SetDirText(ByVal drive As String)
            dirText = drive
        End Sub

        Public Sub SetBGColor(ByVal colour As System.Drawing.Color)
            Me.BackColor = colour
        End Sub

        Public Sub SetToolTips(ByVal text As String, ByVal control As System.Windows.Forms.Control)
            toolTips.SetToolTip(control, text)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then toolTips.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
