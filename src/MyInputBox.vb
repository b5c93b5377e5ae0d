Public Class MyInputBox

    ' member variables
    Protected m_ReturnText As String

    ' constructor
    Sub New()
        MyBase.New()
        m_ReturnText = ""
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the edited text, or an empty string when cancelled, so the caller cannot tell an
    ''' emptied box from a cancel.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal TitleText As String, ByVal PromptText As String, _
    ByVal EnteredText As String) As String
        Me.Lbl_Prompt.Text = PromptText & ":"
        Me.Text = TitleText
        Me.Txt_TextEntry.Text = EnteredText
        ' Stripping the tag and then ticking the box fires CheckedChanged, which appends the tag
        ' once, so a tag found anywhere in the text ends up at the end.
        If Me.Txt_TextEntry.Text.IndexOf(" [中文字幕]") >= 0 Then
            Me.Txt_TextEntry.Text = Me.Txt_TextEntry.Text.Replace(" [中文字幕]", "")
            Me.CheckBox1.Checked = True
        End If
        Me.ShowDialog()
        EnteredText = m_ReturnText
        Return EnteredText
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles OK_Button.Click
        ' Assign text to return value.
        m_ReturnText = Txt_TextEntry.Text
        ' Close this input box form.
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Cancel_Button.Click
        ' Assign an empty string to return value
        m_ReturnText = ""
        ' Close this input box form.
        Me.Close()
    End Sub

    ' MyInputBox.KeyDown Event
    '   occur only when the form's KeyPreview is set to true
    Private Sub MyInputBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' KeyPreview lets Escape and Enter work whichever control has focus.
        If e.KeyCode = Keys.Escape Then
            ' Assign an empty string to return value and close this input box form
            m_ReturnText = ""
            Me.Close()
        ElseIf e.KeyCode = Keys.Enter Then
            ' assign text to return value and close this input box form
            m_ReturnText = Txt_TextEntry.Text
            Me.Close()
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            Me.Txt_TextEntry.Text &= " [中文字幕]"
            Me.Txt_TextEntry.Focus()
            Me.Txt_TextEntry.SelectAll()
        Else
            ' Removes every copy of the tag, including one typed by hand.
            Me.Txt_TextEntry.Text = Me.Txt_TextEntry.Text.Replace(" [中文字幕]", "")
            Me.Txt_TextEntry.Focus()
            Me.Txt_TextEntry.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Focus always goes back to the text box, with its text selected.
    ''' </summary>
    Private Sub CheckBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.GotFocus
        Me.Txt_TextEntry.Focus()
        Me.Txt_TextEntry.SelectAll()
    End Sub

End Class
