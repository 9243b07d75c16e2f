Option Explicit On 

Imports System
Imports Microsoft.VisualBasic
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel

Public Class CLabelCollection
    Inherits CollectionBase
#Region " Properties and Fields "
    ''' <summary>
    ''' Module name passed to the exception handler so that errors raised here can be traced to this
    ''' collection.
    ''' </summary>
    Private m_strModuleName As String = "CLabelCollection"
#End Region
#Region " Methods "
    Public Sub Add(ByVal Label As CLabel)
        Try
            MyBase.List.Add(Label)
            ' Index stores the label's position at the time it is added: a collection holding 2
            ' labels gives the new one Index 2.
            Label.Index = Count - 1
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Public Sub Add(ByVal Label As CLabel, ByVal strKey As String)
        Try
            MyBase.List.Add(Label)
            ' The key is set after the label is in the list, and it is what the string overloads
            ' of Remove and Item search for.
            Label.Key = strKey
            Label.Index = Count - 1
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Public Sub Remove(ByVal index As Integer)
        Try
            ' An out-of-range index shows a message instead of throwing. For example, with Count
            ' 3, index 3 or -1 is rejected.
            If (index > (Count - 1) Or index < 0) Then
                System.Windows.Forms.MessageBox.Show("Index not valid!")
            Else
                List.RemoveAt(index)
            End If
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Public Sub Remove(ByVal strKey As String)
        Try
            ' In Visual Basic an empty string compares equal to Nothing, so both an empty key and
            ' a Nothing key skip the search.
            If strKey <> Nothing Then
                Dim Label As CLabel
                Dim index As Integer
                ' Only the first label with a matching key is removed, and Exit For stops the loop
                ' straight after the removal.
                For Each Label In Me
                    If Label.Key = strKey Then
                        index = List.IndexOf(Label)
                        If (index > (Count - 1) Or index < 0) Then
                            System.Windows.Forms.MessageBox.Show("Index not valid!")
                        Else
                            List.RemoveAt(index)
                        End If
                        Exit For
                    End If
                Next
            End If
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As CLabel
        Get
            Try
                ' If the exception handler returns, the getter ends without a value and yields
                ' Nothing.
                Return CType(List(index), CLabel)
            Catch objException As Exception
                MExceptionHandler.HandleException(m_strModuleName, objException)
            End Try
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal strKey As String) As CLabel
        Get
            Try
                ' With no matching key, or an empty key, the getter returns Nothing.
                If strKey <> Nothing Then
                    Dim Label As CLabel
                    For Each Label In Me
                        If Label.Key = strKey Then
                            Return Label
                        End If
                    Next
                End If
            Catch objException As Exception
                MExceptionHandler.HandleException(m_strModuleName, objException)
            End Try
        End Get
    End Property
#End Region
End Class
