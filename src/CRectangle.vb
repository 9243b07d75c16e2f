' Defines a rectangle shape with an active flag, a color and a line width, and a list that keeps
' such rectangles in insertion order. Adding stamps each rectangle with its position and an
' optional key. Lookup and removal go by position or by the first matching key, and list errors go
' to HandleException rather than to the caller.
Imports System.Drawing

Public Class CRectangle
    Inherits CShapeBase
    ''' <summary>
    ''' A new rectangle has Active False, a black Color and a LineWidth of 1. None of the setters
    ''' checks the value it is given.
    ''' </summary>
    Private _blnActive As Boolean = False
    Private _sngLineWidth As Single = 1
    Private _objColor As Color = Color.Black

    Public Property Active() As Boolean
        Get
            Return _blnActive
        End Get
        Set(ByVal Value As Boolean)
            _blnActive = Value
        End Set
    End Property


    Public Property Color() As Color
        Get
            Return _objColor
        End Get
        Set(ByVal Value As Color)
            _objColor = Value
        End Set
    End Property


    Public Property LineWidth() As Single
        Get
            Return _sngLineWidth
        End Get
        Set(ByVal Value As Single)
            _sngLineWidth = Value
        End Set
    End Property
End Class


Public Class CRectangleCollection
    Inherits CollectionBase
    Private m_strModuleName As String = "CRectangleCollection"
    ''' <summary>
    ''' Index is set to Count - 1 after the add, which is the new position: in an empty list Count
    ''' becomes 1 and Index 0. Adding Nothing makes List.Add throw, so nothing is stored.
    ''' </summary>
    Public Sub Add(ByVal Rectangle As CRectangle)
        Try
            List.Add(Rectangle)
            Rectangle.Index = Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Add(ByVal Rectangle As CRectangle, ByVal strKey As String)
        Try
            List.Add(Rectangle)
            ' Keys are not checked for uniqueness, so key lookups find the earliest duplicate.
            Rectangle.Key = strKey
            Rectangle.Index = Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Remove(ByVal index As Integer)
        Try
            ' An out-of-range position shows a message instead of throwing: with three items,
            ' index 3 fails because 3 > 2. The stored Index values of later items are not
            ' renumbered after a removal.
            If index > Count - 1 Or index < 0 Then
                MessageBox.Show("Index not valid!")
            Else
                List.RemoveAt(index)
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Remove(ByVal strKey As String)
        Dim objRectangle As CRectangle
        Dim intIndex As Integer
        Try
            ' Nothing and empty keys are skipped. Only the first rectangle with a matching key is
            ' removed, at its current position.
            If strKey <> vbNullString Then
                For Each objRectangle In Me
                    If objRectangle.Key = strKey Then
                        intIndex = List.IndexOf(objRectangle)
                        If intIndex > Count - 1 Or intIndex < 0 Then
                            MessageBox.Show("Index not valid!")
                        Else
                            List.RemoveAt(intIndex)
                        End If
                        ' Leaving the loop right after RemoveAt stops the enumerator from
                        ' advancing over the changed list, which would throw.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Default Public ReadOnly Property Item(ByVal index As Integer) As CRectangle
        Get
            Try
                Return CType(List.Item(index), CRectangle)
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property


    Default Public ReadOnly Property Item(ByVal strKey As String) As CRectangle
        Get
            Dim objRectangle As CRectangle
            Try
                If strKey <> vbNullString Then
                    For Each objRectangle In Me
                        If objRectangle.Key = strKey Then
                            Return objRectangle
                        End If
                    Next
                End If
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property
End Class
