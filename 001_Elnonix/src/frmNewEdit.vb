''' <summary>
''' Collects one line of text from the user in a dialog. The caller sets the message, title and
''' starting text through the Friend properties before showing the form, then reads isValid and
''' chkInput after it closes. isValid becomes True only when OK is clicked with non-blank text.
''' </summary>
Public Class frmNewEdit

    Private showMsg As String = ""
    Private showTitle As String = ""
    Private userInput As String = ""
    Private dirtyFlag As Boolean = False

    ''' <summary>
    ''' Values are copied into the controls only once, here, so properties set after the form has
    ''' loaded do not change what is shown.
    ''' </summary>
    Private Sub frmNewEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = showTitle
        lblMsg.Text = showMsg
        tbText.Text = userInput
        tbText.Focus()
    End Sub

    Friend Property chkMsg() As String
        Get
            Return showMsg
        End Get
        Set(ByVal value As String)
            showMsg = value
        End Set
    End Property

    Friend Property chkTitle() As String
        Get
            Return showTitle
        End Get
        Set(ByVal value As String)
            showTitle = value
        End Set
    End Property

    Friend Property chkInput() As String
        Get
            Return userInput
        End Get
        Set(ByVal value As String)
            userInput = value
        End Set
    End Property

    Friend Property isValid() As Boolean
        Get
            Return dirtyFlag
        End Get
        Set(ByVal value As Boolean)
            dirtyFlag = value
        End Set
    End Property

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Trim strips leading and trailing spaces, so input made only of spaces counts as empty
        ' and the dialog stays open.
        Dim inputText As String = Trim(tbText.Text)
        If inputText.Length = 0 Then
            MsgBox("You did not enter anything.", MsgBoxStyle.Information, "Analyst Data Exchange")
            tbText.Focus()
            Exit Sub
        End If
        userInput = inputText
        dirtyFlag = True
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
