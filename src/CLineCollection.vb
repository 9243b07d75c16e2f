' Holds CLine objects in the CollectionBase list for access by position or key. Each member
' catches its own exceptions and passes them to MExceptionHandler.HandleException with this module
' name, so callers see no thrown errors. Remove with a position outside the list shows a message
' box instead of removing anything.
Option Explicit On 

Imports System
Imports Microsoft.VisualBasic
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel

''' <summary>
''' Keyed list of lines. Add sets each line's Index to its position at that moment; key
''' lookups and removals use the line's current position, since Remove does not renumber.
''' </summary>
Public Class CLineCollection
    Inherits CollectionBase
#Region " Properties and Fields "
    Private m_strModuleName As String = "CLineCollection"
#End Region
#Region " Methods "
    Public Sub Add(ByVal Line As CLine)
        Try
            MyBase.List.Add(Line)
            ' Taken after the add, so the line's Index is its current slot: the first line gets 0.
            Line.Index = Count - 1
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Public Sub Add(ByVal Line As CLine, ByVal strKey As String)
        Try
            MyBase.List.Add(Line)
            ' Keys are not checked for uniqueness; a repeated key is found only at its first
            ' position in the list.
            Line.Key = strKey
            Line.Index = Count - 1
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Public Sub Remove(ByVal index As Integer)
        Try
            ' With an empty collection Count - 1 is -1, so every index fails this check.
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
            If strKey <> Nothing Then
                Dim Line As CLine
                Dim index As Integer
                ' Lines are compared by Key in list order, and only the first match is removed.
                For Each Line In Me
                    If Line.Key = strKey Then
                        index = List.IndexOf(Line)
                        If (index > (Count - 1) Or index < 0) Then
                            System.Windows.Forms.MessageBox.Show("Index not valid!")
                        Else
                            List.RemoveAt(index)
                        End If
                        ' Stopping here avoids carrying on the For Each after RemoveAt has changed
                        ' the list.
                        Exit For
                    End If
                Next
            End If
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As CLine
        Get
            Try
                Return CType(List(index), CLine)
            Catch objException As Exception
                ' The getter then returns Nothing, so a caller gets Nothing for a position out of
                ' range.
                MExceptionHandler.HandleException(m_strModuleName, objException)
            End Try
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal strKey As String) As CLine
        Get
            Try
                If strKey <> Nothing Then
                    Dim Line As CLine
                    For Each Line In Me
                        If Line.Key = strKey Then
                            Return Line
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
