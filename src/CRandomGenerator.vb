''' <summary>
''' Random orders for word placement, word picks and the word bank.
''' </summary>
Public Class CRandomGenerator
    Private m_strModuleName As String = "CRandomGenerator"
    Private Shared m_objRandom As New System.Random

    ''' <summary>
    ''' Fills the given array in place with a random permutation of 0 to UBound, so every value
    ''' appears exactly once (a shuffle of the identity). An empty array is left empty.
    ''' </summary>
    Public Sub RandomNumbers(ByVal intNumbers() As Integer)
        Dim i, j, intTemp As Integer
        Try
            For i = 0 To UBound(intNumbers)
                intNumbers(i) = i
            Next
            For i = UBound(intNumbers) To 1 Step -1
                j = m_objRandom.Next(i + 1)
                intTemp = intNumbers(i)
                intNumbers(i) = intNumbers(j)
                intNumbers(j) = intTemp
            Next
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub
End Class
