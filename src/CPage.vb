Option Strict On
Option Explicit On 

''' <summary>
''' A page owns its header, footer and work area.
''' </summary>
Public Class CPage
    Inherits CShapeBase

    ''' <summary>
    ''' Builds a numbered page whose constructor creates its footer, header and work-area table,
    ''' passing the page number to the header. Name passed to HandleException to identify where a
    ''' failure came from.
    ''' </summary>
    Private m_strModuleName As String = "CPage"


    Public Sub New(ByVal intPageNumber As Integer)
        Try
            ' Must run before the header is built, since CHeader reads PageNumber; in the other
            ' order it would get 0.
            PageNumber = intPageNumber
            Me.Footer = New CFooter

            ' The header adds one to this number for display, so a page built with 0 shows "- 1
            ' -".
            Me.Header = New CHeader(PageNumber)

            Me.WorkArea = New CTable
        Catch ex As Exception
            ' The error is handled but not rethrown, so a part created after the failing step,
            ' such as WorkArea, stays Nothing.
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
    Private _intPageNumber As Integer = 0, _objTables As CTableCollection = New CTableCollection
    Private _footer As CFooter
    Private _header As CHeader
    Private _workarea As CTable
    Public Property Footer() As CFooter
        Get
            Return _footer
        End Get
        Set(ByVal Value As CFooter)
            Me._footer = Value
        End Set
    End Property
    Public Property Header() As CHeader
        Get
            Return _header
        End Get
        Set(ByVal Value As CHeader)
            Me._header = Value
        End Set
    End Property
    Public Property WorkArea() As CTable
        Get
            Return _workarea
        End Get
        Set(ByVal Value As CTable)
            Me._workarea = Value
        End Set
    End Property
    Public Property PageNumber() As Integer
        Get
            Return _intPageNumber
        End Get
        Set(ByVal Value As Integer)
            ' Only this field changes; the header keeps the number it was built with.
            Me._intPageNumber = Value
        End Set
    End Property
End Class
