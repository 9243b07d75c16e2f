''' <summary>
''' Edits the worksheet instructions for TextEditor. TextEditor reads Instructions whatever the
''' dialog result, so closing without OK puts the original text back.
''' </summary>
Partial Public Class FInstructionsEditor

    Private m_strOriginal As String = String.Empty

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The text in the box. Setting it also keeps it as the text to restore on Cancel.
    ''' </summary>
    Public Property Instructions() As String
        Get
            Return txtInstructions.Text
        End Get
        Set(ByVal Value As String)
            m_strOriginal = Value
            txtInstructions.Text = Value
        End Set
    End Property

    Private Sub FInstructionsEditor_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.DialogResult <> DialogResult.OK Then txtInstructions.Text = m_strOriginal
    End Sub

End Class
