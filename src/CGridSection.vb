' Describes a rectangular block of grid rows and columns and, through CalculateHole, chooses a
' random blank sub-block inside it. Callers set NumberOfRows, NumberOfCols, FirstRow and FirstCol,
' call CalculateHole, then read the blank-block properties. The column and row halves are worked
' out the same way from separate random draws.
Option Explicit On 

Imports System

Public Class CGridSection
#Region " Properties and Fields "
    ''' <summary>
    ''' Used only as the source name given to the exception handler.
    ''' </summary>
    Private m_strModuleName As String = "CGridSection"
    Private _intNumberOfRows As Integer
    Private _intNumberOfCols As Integer
    Private _intFirstCol As Integer
    ''' <summary>
    ''' LastCol and LastRow are stored for callers; CalculateHole does not read them.
    ''' </summary>
    Private _intLastCol As Integer
    Private _intFirstRow As Integer
    Private _intLastRow As Integer
    Private _intNumberOfBlankRows As Integer
    Private _intNumberOfBlankCols As Integer
    ''' <summary>
    ''' FirstBlankCol through BlankRowEnd are outputs written by CalculateHole and overwritten on
    ''' each call.
    ''' </summary>
    Private _intFirstBlankCol As Integer
    Private _intBlankColEnd As Integer
    Private _intFirstBlankRow As Integer
    Private _intBlankRowEnd As Integer
    Public Property NumberOfRows() As Integer
        Get
            Return _intNumberOfRows
        End Get
        Set(ByVal Value As Integer)
            _intNumberOfRows = Value
        End Set
    End Property
    Public Property NumberOfCols() As Integer
        Get
            Return _intNumberOfCols
        End Get
        Set(ByVal Value As Integer)
            _intNumberOfCols = Value
        End Set
    End Property
    Public Property FirstCol() As Integer
        Get
            Return _intFirstCol
        End Get
        Set(ByVal Value As Integer)
            _intFirstCol = Value
        End Set
    End Property
    Public Property LastCol() As Integer
        Get
            Return _intLastCol
        End Get
        Set(ByVal Value As Integer)
            _intLastCol = Value
        End Set
    End Property
    Public Property FirstRow() As Integer
        Get
            Return _intFirstRow
        End Get
        Set(ByVal Value As Integer)
            _intFirstRow = Value
        End Set
    End Property
    Public Property LastRow() As Integer
        Get
            Return _intLastRow
        End Get
        Set(ByVal Value As Integer)
            _intLastRow = Value
        End Set
    End Property
    Public Property NumberOfBlankRows() As Integer
        Get
            Return _intNumberOfBlankRows
        End Get
        Set(ByVal Value As Integer)
            _intNumberOfBlankRows = Value
        End Set
    End Property
    Public Property NumberOfBlankCols() As Integer
        Get
            Return _intNumberOfBlankCols
        End Get
        Set(ByVal Value As Integer)
            _intNumberOfBlankCols = Value
        End Set
    End Property
    Public Property FirstBlankCol() As Integer
        Get
            Return _intFirstBlankCol
        End Get
        Set(ByVal Value As Integer)
            _intFirstBlankCol = Value
        End Set
    End Property
    Public Property BlankColEnd() As Integer
        Get
            Return _intBlankColEnd
        End Get
        Set(ByVal Value As Integer)
            _intBlankColEnd = Value
        End Set
    End Property
    Public Property FirstBlankRow() As Integer
        Get
            Return _intFirstBlankRow
        End Get
        Set(ByVal Value As Integer)
            _intFirstBlankRow = Value
        End Set
    End Property
    Public Property BlankRowEnd() As Integer
        Get
            Return _intBlankRowEnd
        End Get
        Set(ByVal Value As Integer)
            _intBlankRowEnd = Value
        End Set
    End Property
#End Region
#Region " Constructor and Destructor "
    Public Sub New()
    End Sub
#End Region
#Region " Methods "
    ''' <summary>
    ''' Picks the blank block. Its size is 40 to 70 percent of the section each way. Its start
    ''' is 30 to 70 percent of the leftover space past FirstCol or FirstRow, so the block never
    ''' reaches beyond FirstCol + NumberOfCols. Example: 20 columns from 0 with draws 5 and 4
    ''' give 10 blank columns, FirstBlankCol 4, BlankColEnd 14.
    ''' </summary>
    Public Sub CalculateHole()
        Try
            Dim intRnd As Integer = 0
            Dim sngRnd As Single = 0.0!
            'Columns
            intRnd = CType(Int((4 * Rnd()) + 4), Integer)
            ' The draw just above uses Rnd(), which is at least 0 and below 1, so Int(4 * Rnd() +
            ' 4) is a whole number from 4 to 7 before this divides it by 10.
            sngRnd = CType(intRnd / 10, Single)
            ' Converting the Single product with CType rounds to the nearest integer, ties to
            ' even: 15 columns at 0.5 give 8 blank columns, while 13 columns at 0.5 give 6.
            NumberOfBlankCols = CType(NumberOfCols * sngRnd, Integer)
            ' Int(5 * Rnd() + 3) gives 3 to 7, which becomes the share of the unused columns to
            ' skip before the block starts.
            intRnd = CType(Int((5 * Rnd()) + 3), Integer)
            sngRnd = CType(intRnd / 10, Single)
            FirstBlankCol = CType(FirstCol + ((NumberOfCols - NumberOfBlankCols) * sngRnd), Integer)
            ' The start plus the count, so with 10 blank columns from 4 it is 14, one past the
            ' last of them, 13.
            BlankColEnd = FirstBlankCol + NumberOfBlankCols
            'Rows
            intRnd = CType(Int((4 * Rnd()) + 4), Integer)
            ' The row half begins with a fresh draw just above, so the row block's size and place
            ' are independent of the column block's.
            sngRnd = CType(intRnd / 10, Single)
            NumberOfBlankRows = CType(NumberOfRows * sngRnd, Integer)
            intRnd = CType(Int((5 * Rnd()) + 3), Integer)
            sngRnd = CType(intRnd / 10, Single)
            FirstBlankRow = CType(FirstRow + ((NumberOfRows - NumberOfBlankRows) * sngRnd), Integer)
            BlankRowEnd = FirstBlankRow + NumberOfBlankRows
        Catch objException As Exception
            ' On any error the handler runs, and the blank fields keep what was set before the
            ' failing step.
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
#End Region
End Class
