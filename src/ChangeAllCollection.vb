Option Explicit On
Option Strict On

''' <summary>
''' One pair of an unwanted word and the word that replaces it in every occurrence.
''' </summary>
Public Class CChangeAll
	Inherits CObjectBase
#Region "Class Variables"
	' Last Updated: July 16, 2005
	Private _strBadWord As String = String.Empty
	Private _strNewWord As String = String.Empty
#End Region
#Region "Properties"
	Public Property BadWord() As String
        Get
            Return _strBadWord
        End Get
        Set(ByVal Value As String)
            _strBadWord = Value
        End Set
    End Property
	Public Property NewWord() As String
        Get
            Return _strNewWord
        End Get
        Set(ByVal Value As String)
            _strNewWord = Value
        End Set
    End Property
#End Region

End Class

Public Class CChangeAllCollection
	Inherits System.Collections.CollectionBase
#Region "Class Variables"
	Private m_strModuleName As String = "CChangeAllCollection"
#End Region

#Region "Methods"
	Public Sub Add(ByVal ChangeAll As CChangeAll) 
		Try
			List.Add(ChangeAll)
			' Index records the position at the time of adding, Count - 1 right after the append.
			ChangeAll.Index = Me.Count() - 1
		Catch ex As Exception
			MExceptionHandler.HandleException(m_strModuleName, ex)
		End Try
	End Sub

    Public Sub Add(ByVal ChangeAll As CChangeAll, ByVal strKey As String) 
		Try
			List.Add(ChangeAll)
			ChangeAll.Key = strKey
			ChangeAll.Index = Me.Count() - 1
		Catch ex As Exception
			MExceptionHandler.HandleException(m_strModuleName, ex)
		End Try
	End Sub
	
	Public Sub Remove(ByVal index As Integer) 
		Try
			' Check to see if there is an item at the supplied index.
            If index > Count() - 1 Or index < 0 Then
				' An out-of-range index shows a warning and removes nothing, instead of raising an
				' error.
				MessageBox.Show("Index not valid!")
			Else
				List.RemoveAt(index)
			End If
		Catch ex As Exception
			MExceptionHandler.HandleException(m_strModuleName, ex)
		End Try
	End Sub
	
	Public Sub Remove(ByVal strKey As String) 
		Try
			Dim ChangeAll As CChangeAll
            Dim index As Integer
            
            ' A key equal to Nothing removes nothing.
            If strKey = Nothing Then
            Else
	            For Each ChangeAll In Me
	                If ChangeAll.Key = strKey Then
	                    ' Removal uses the item's current position, not the Index stored when it
	                    ' was added. Only the first item with a matching key is removed.
	                    index = List.IndexOf(ChangeAll)
	                    ' Remove the ChangeAll from the colleciton using the specific index.
                        If index > Count() - 1 Or index < 0 Then
                            MessageBox.Show("Index not valid!")
                        Else
                            List.RemoveAt(index)
                        End If
	                    Exit For
	                End If
	            Next ChangeAll
            End If
		Catch ex As Exception
			MExceptionHandler.HandleException(m_strModuleName, ex)
		End Try
	End Sub

    ' Return a ChangeAll object given its Index
	Public ReadOnly Property Item(ByVal index As Integer) As CChangeAll 
        Get
			Try
				Return  DirectCast(List.Item(index), CChangeAll)
			Catch ex As Exception
				MExceptionHandler.HandleException(m_strModuleName, ex)
			End Try
			' Reached only after the handler has dealt with a failed lookup, so callers get
			' Nothing.
			Return Nothing
        End Get
    End Property
	
	' Return a CChangeAll objec given its Key.
    Public ReadOnly Property Item(ByVal strKey As String) As CChangeAll 
        Get
			Try
                If strKey = Nothing Then
                Else
                    Dim ChangeAll As CChangeAll
                    
	                For Each ChangeAll In Me
	                    ' Check to see if the ChangeAll Key matches the supplied Key.
	                    If ChangeAll.Key = strKey Then
	                Return ChangeAll
	            End If
	                Next ChangeAll
                End If
			Catch ex As Exception
				MExceptionHandler.HandleException(m_strModuleName, ex)
			End Try
			' Nothing is returned when no item has the key or the key is Nothing.
			Return Nothing
        End Get
    End Property
#End Region
    
End Class	'Class CChangeAllCollection
