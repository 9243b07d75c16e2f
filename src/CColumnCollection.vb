' Stores CColumn objects in the CollectionBase list, with adding, removing and reading by position
' or by key. Every method wraps its work in Try and hands exceptions to
' MExceptionHandler.HandleException with this module name, so errors are reported instead of
' thrown to the caller. A bad index on Remove shows a message box and removes nothing.
Option Explicit On 

Imports System
Imports Microsoft.VisualBasic
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing

''' <summary>
''' Keyed list of columns. Add sets each column's Index to its position at that moment; key
''' lookups and removals use the column's current position, since Remove does not renumber.
''' </summary>
Public Class CColumnCollection
    Inherits CollectionBase
#Region " Properties and Fields "
    Private m_strModuleName As String = "CColumnCollection"
#End Region
#Region " Methods "
    Public Sub Add(ByVal Column As CColumn)
        Try
            MyBase.List.Add(Column)
            ' Set after the list add, so Count - 1 is this column's slot; the first column added
            ' gets Index 0 and the third gets 2.
            Column.Index = Count - 1
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Public Sub Add(ByVal Column As CColumn, ByVal strKey As String)
        Try
            MyBase.List.Add(Column)
            ' No duplicate check is made on the key, so later lookups by key find only the
            ' earliest column in the list that has it.
            Column.Key = strKey
            Column.Index = Count - 1
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Public Sub Remove(ByVal index As Integer)
        Try
            ' Valid positions run from 0 to Count - 1; with three columns, 3 or -1 show the
            ' message and leave the list as it is.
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
                Dim Column As CColumn
                Dim index As Integer
                For Each Column In Me
                    If Column.Key = strKey Then
                        index = List.IndexOf(Column)
                        If (index > (Count - 1) Or index < 0) Then
                            System.Windows.Forms.MessageBox.Show("Index not valid!")
                        Else
                            List.RemoveAt(index)
                        End If
                        ' Leaving the loop right after RemoveAt removes only the first match and
                        ' stops the For Each from going on over a list it just changed.
                        Exit For
                    End If
                Next
            End If
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As CColumn
        Get
            Try
                Return CType(List(index), CColumn)
            Catch objException As Exception
                ' After the handler runs, the getter falls through and returns Nothing, so a bad
                ' index gives Nothing rather than an exception.
                MExceptionHandler.HandleException(m_strModuleName, objException)
            End Try
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal strKey As String) As CColumn
        Get
            Try
                If strKey <> Nothing Then
                    Dim Column As CColumn
                    For Each Column In Me
                        If Column.Key = strKey Then
                            Return Column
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
