' Keeps CDataItem records in the CollectionBase list and lets callers add, remove and fetch them
' by position or by key. Any exception inside a member goes to MExceptionHandler.HandleException,
' tagged with this module name, instead of reaching the caller, and an out-of-range Remove index
' pops up a message box.
Option Explicit On 

Imports System
Imports Microsoft.VisualBasic
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel

''' <summary>
''' Keyed list of data items. Add sets each item's Index to its position at that moment; key
''' lookups and removals use the item's current position, since Remove does not renumber.
''' </summary>
Public Class CDataCollection
    Inherits CollectionBase
#Region " Properties and Fields "
    Private m_strModuleName As String = "CDataCollection"
#End Region
#Region " Methods "
    Public Sub Add(ByVal DataItem As CDataItem)
        Try
            MyBase.List.Add(DataItem)
            ' Count already includes the new item here, so Count - 1 is its position: a fourth
            ' item gets Index 3.
            DataItem.Index = Count - 1
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Public Sub Add(ByVal DataItem As CDataItem, ByVal strKey As String)
        Try
            MyBase.List.Add(DataItem)
            DataItem.Key = strKey
            ' The key is stored on the item itself; two items may share a key, and string lookups
            ' then return whichever sits earlier in the list.
            DataItem.Index = Count - 1
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Public Sub Remove(ByVal index As Integer)
        Try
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
            ' A Nothing key skips the search and removes nothing.
            If strKey <> Nothing Then
                Dim DataItem As CDataItem
                Dim index As Integer
                For Each DataItem In Me
                    If DataItem.Key = strKey Then
                        index = List.IndexOf(DataItem)
                        If (index > (Count - 1) Or index < 0) Then
                            System.Windows.Forms.MessageBox.Show("Index not valid!")
                        Else
                            List.RemoveAt(index)
                        End If
                        ' Exit For ends the search after one removal, which keeps the enumerator
                        ' from being used on the list after RemoveAt changed it.
                        Exit For
                    End If
                Next
            End If
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As CDataItem
        Get
            Try
                Return CType(List(index), CDataItem)
            Catch objException As Exception
                MExceptionHandler.HandleException(m_strModuleName, objException)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Scans in list order and returns the first item whose Key equals strKey; with no match, or a
    ''' Nothing key, the getter returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal strKey As String) As CDataItem
        Get
            Try
                If strKey <> Nothing Then
                    Dim DataItem As CDataItem
                    For Each DataItem In Me
                        If DataItem.Key = strKey Then
                            Return DataItem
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
