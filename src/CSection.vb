''' <summary>
''' Represents a section shape that owns its own collection of tables, and CSectionCollection keeps
''' sections in insertion order. A section can be built empty, or with top, left, height and width,
''' which the constructor copies onto the inherited shape properties. The collection gives each
''' added section its list position and an optional key. All of its members hand exceptions to
''' HandleException with the module name.
''' </summary>
<Serializable()> _
Public Class CSection
    Inherits CShapeBase
    Private m_strModuleName As String = "CSection"
    Private _objTables As New CTableCollection

    Public Property Tables() As CTableCollection
        Get
            Return _objTables
        End Get
        Set(ByVal Value As CTableCollection)
            _objTables = Value
        End Set
    End Property


    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' The values are assigned in the order Top, Left, Height, Width. If one assignment throws, the
    ''' properties after it are never set.
    ''' </summary>
    Public Sub New(ByVal intTop As Integer, _
                   ByVal intLeft As Integer, _
                   ByVal intHeight As Integer, _
                   ByVal intWidth As Integer)

        MyBase.New()
        Try
            Top = intTop
            Left = intLeft
            Height = intHeight
            Width = intWidth
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
End Class


Public Class CSectionCollection
    Inherits CollectionBase
    Private m_strModuleName As String = "CSectionCollection"
    Public Sub Add(ByVal Section As CSection)
        Try
            List.Add(Section)
            ' Index = Count - 1 gives the new section's position: adding to a list of two makes
            ' Count 3 and Index 2.
            Section.Index = Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Add(ByVal Section As CSection, ByVal strKey As String)
        Try
            List.Add(Section)
            Section.Key = strKey
            Section.Index = Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Remove(ByVal index As Integer)
        Try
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
        Dim objSection As CSection
        Dim intIndex As Integer
        Try
            ' Empty or Nothing keys are ignored. The first section with the key is removed at its
            ' current position.
            If strKey <> vbNullString Then
                For Each objSection In Me
                    If objSection.Key = strKey Then
                        intIndex = List.IndexOf(objSection)
                        If intIndex > Count - 1 Or intIndex < 0 Then
                            MessageBox.Show("Index not valid!")
                        Else
                            List.RemoveAt(intIndex)
                        End If
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Default Public ReadOnly Property Item(ByVal index As Integer) As CSection
        Get
            Try
                ' If the position is out of range, List.Item throws and HandleException runs. If
                ' it returns, the getter yields Nothing.
                Return CType(List.Item(index), CSection)
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property


    Default Public ReadOnly Property Item(ByVal strKey As String) As CSection
        Get
            Dim objSection As CSection
            Try
                ' Keys are matched by a linear scan from the start, so the first section with an
                ' equal key is returned. No match returns Nothing.
                If strKey <> vbNullString Then
                    For Each objSection In Me
                        If objSection.Key = strKey Then
                            Return objSection
                        End If
                    Next
                End If
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property
End Class
