' A reusable text prompt. The caller sets chkMsgText and an optional starting chkInputText before
' showing the form, then reads chkDirty and chkInputText after it closes. OK copies the box text
' into retVal and sets chkDirty True. Cancel sets it False and keeps the original retVal.
Option Strict On
Option Explicit On
Public Class frmTextInput
    Dim dirtyFlag As Boolean = False
    Dim retVal As String = ""
    Dim msg As String = ""

    Private Sub frmTextInput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblMsg.Text = msg
        ' A non-empty starting value raises TextChanged here, so dirtyFlag is cleared again
        ' before the user types.
        tbTextInput.Text = retVal
        dirtyFlag = False
        tbTextInput.Focus()
    End Sub

    Public Property chkDirty() As Boolean
        Get
            Return dirtyFlag
        End Get

        Set(ByVal Value As Boolean)
            dirtyFlag = Value
        End Set
    End Property

    Public Property chkInputText() As String
        Get
            Return retVal
        End Get

        Set(ByVal Value As String)
            retVal = Value
        End Set
    End Property
    Public Property chkMsgText() As String
        Get
            Return msg
        End Get

        Set(ByVal Value As String)
            msg = Value
        End Set
    End Property

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        dirtyFlag = True
        ' retVal changes only here, so after Cancel chkInputText still returns the starting value.
        retVal = tbTextInput.Text
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cancel reports False even when the user typed, so any edits are ignored.
        dirtyFlag = False
        Me.Close()
    End Sub

    Private Sub tbTextInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbTextInput.TextChanged
        ' Typing marks the form dirty, but cmdOK_Click and cmdCancel_Click overwrite the flag
        ' before the form closes.
        dirtyFlag = True
    End Sub
End Class
