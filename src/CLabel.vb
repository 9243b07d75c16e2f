' Represents a text label shape with its font, colors, string format and grid row and column, plus
' flags for answer, hint and blank states. The constructor gives it a 12-point generic font.
' TextChanged, which callers run after changing Text or Font, resizes the label to the measured
' text when it is not drawn in a rectangle.
Option Explicit On 

Imports System
Imports System.Drawing

Public Class CLabel
    Inherits CShapeBase
#Region " Properties and Fields "
    Private m_strModuleName As String = "CLabel"
    Private _strText As String = String.Empty
    Private _strAnswerText As String = String.Empty
    Private _strOriginalTextCase As String = String.Empty
    ''' <summary>
    ''' Filled in by the constructor; if GetGenericFont throws, the handler runs and Font stays
    ''' Nothing.
    ''' </summary>
    Private _objFont As Font
    Private _objFontColor As Color = Color.Black
    Private _objAnswerFontColor As Color = Color.Black
    ''' <summary>
    ''' Each label starts with its own StringFormat; the setter stores the reference it is given, so
    ''' labels handed the same instance share later changes to it.
    ''' </summary>
    Private _objFormat As StringFormat = New StringFormat()
    ''' <summary>
    ''' While this stays True, TextChanged leaves the size alone.
    ''' </summary>
    Private _blnDrawInRectangle As Boolean = True
    ''' <summary>
    ''' Written only by TextChanged, so it can lag behind Text when DrawInRectangle is True or the
    ''' text has at most one character.
    ''' </summary>
    Private _objStringSize As SizeF = New SizeF()
    Private _column As Integer
    Private _row As Integer
    ''' <summary>
    ''' Answer, Hint and Blank are plain flags with no behaviour in this class; AnswerText and
    ''' AnswerFontColor are stored alongside them.
    ''' </summary>
    Private _blnAnswer As Boolean = False
    Private _blnHint As Boolean = False
    Private _intBaseIndex As Integer
    Private _blnBlank As Boolean = False
    Private _strTypography As String = String.Empty
    Public Property Column() As Integer
        Get
            Return _column
        End Get
        Set(ByVal Value As Integer)
            _column = Value
        End Set
    End Property
    Public Property Row() As Integer
        Get
            Return _row
        End Get
        Set(ByVal Value As Integer)
            _row = Value
        End Set
    End Property
    Public Property Text() As String
        Get
            Return _strText
        End Get
        Set(ByVal Value As String)
            _strText = Value
        End Set
    End Property
    Public Property AnswerText() As String
        Get
            Return _strAnswerText
        End Get
        Set(ByVal Value As String)
            _strAnswerText = Value
        End Set
    End Property
    Public Property OriginalTextCase() As String
        Get
            Return _strOriginalTextCase
        End Get
        Set(ByVal Value As String)
            _strOriginalTextCase = Value
        End Set
    End Property
    Public Property Font() As Font
        Get
            Return _objFont
        End Get
        Set(ByVal Value As Font)
            _objFont = Value
        End Set
    End Property
    Public Property FontColor() As Color
        Get
            Return _objFontColor
        End Get
        Set(ByVal Value As Color)
            _objFontColor = Value
        End Set
    End Property
    Public Property AnswerFontColor() As Color
        Get
            Return _objAnswerFontColor
        End Get
        Set(ByVal Value As Color)
            _objAnswerFontColor = Value
        End Set
    End Property
    Public Property Format() As StringFormat
        Get
            Return _objFormat
        End Get
        Set(ByVal Value As StringFormat)
            _objFormat = Value
        End Set
    End Property
    Public Property DrawInRectangle() As Boolean
        Get
            Return _blnDrawInRectangle
        End Get
        Set(ByVal Value As Boolean)
            _blnDrawInRectangle = Value
        End Set
    End Property
    Public Property StringSize() As SizeF
        Get
            Return _objStringSize
        End Get
        Set(ByVal Value As SizeF)
            _objStringSize = Value
        End Set
    End Property
    Public Property Answer() As Boolean
        Get
            Return _blnAnswer
        End Get
        Set(ByVal Value As Boolean)
            _blnAnswer = Value
        End Set
    End Property
    Public Property Hint() As Boolean
        Get
            Return _blnHint
        End Get
        Set(ByVal Value As Boolean)
            _blnHint = Value
        End Set
    End Property
    Public Property BaseIndex() As Integer
        Get
            Return _intBaseIndex
        End Get
        Set(ByVal Value As Integer)
            _intBaseIndex = Value
        End Set
    End Property
    Public Property Blank() As Boolean
        Get
            Return _blnBlank
        End Get
        Set(ByVal Value As Boolean)
            _blnBlank = Value
        End Set
    End Property
    Public Property Typography() As String
        Get
            Return _strTypography
        End Get
        Set(ByVal Value As String)
            _strTypography = Value
        End Set
    End Property
#End Region
#Region " Constructor and Destructor "
    Public Sub New()
        Try
            Me.Font = MUtilities.GetGenericFont(12.0!)
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
#End Region
#Region " Methods "
    ''' <summary>
    ''' Setting Text does not call this, so callers must run it themselves for the size to follow
    ''' the text.
    ''' </summary>
    Public Sub TextChanged()
        Try
            If DrawInRectangle = False Then
                ' Text of one character or none keeps the previous Width and Height.
                If Text.Length > 1 Then
                    ' Measuring relies on MStart.Workspace already having a Graphics; if it does
                    ' not, the error goes to the handler and the size is unchanged.
                    Dim objGraphics As Graphics = MStart.Workspace.Graphics
                    StringSize = objGraphics.MeasureString(Text, Font)
                    ' Adds 20 percent to the measured width, so a measured 50 gives a Width of 60,
                    ' while Height is taken exactly as measured.
                    Width = CType(StringSize.Width + (StringSize.Width * 0.2), Single)
                    Height = StringSize.Height
                End If
            End If
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
#End Region
End Class
