' Describes a column shape that sets Width and Left, which it gets from CShapeBase, and owns five
' separate collections for the labels, rows, cells, capsules and tables placed in it. Each
' collection is created per column and can be swapped out whole through its property.
Option Explicit On 

Imports System
Imports System.Drawing

Public Class CColumn
    Inherits CShapeBase
#Region " Properties and Fields "
    Private m_strModuleName As String = "CColumn"
    ''' <summary>
    ''' Each new column gets its own empty collections; the setters replace the reference, so code
    ''' still holding the old collection no longer sees what this column uses.
    ''' </summary>
    Private _objLabels As CLabelCollection = New CLabelCollection()
    Private _objRows As CRowCollection = New CRowCollection()
    Private _objCells As CCellCollection = New CCellCollection()
    Private _objCapsules As CCapsuleCollection = New CCapsuleCollection()
    Private _objTables As CTableCollection = New CTableCollection()
    ''' <summary>
    ''' Stored on its own, apart from Rows; nothing here keeps it equal to Rows.Count.
    ''' </summary>
    Private _intNumberOfRows As Integer = 0
    Public Property Labels() As CLabelCollection
        Get
            Return _objLabels
        End Get
        Set(ByVal Value As CLabelCollection)
            _objLabels = Value
        End Set
    End Property
    Public Property Rows() As CRowCollection
        Get
            Return _objRows
        End Get
        Set(ByVal Value As CRowCollection)
            _objRows = Value
        End Set
    End Property
    Public Property Cells() As CCellCollection
        Get
            Return _objCells
        End Get
        Set(ByVal Value As CCellCollection)
            _objCells = Value
        End Set
    End Property
    Public Property Tables() As CTableCollection
        Get
            Return _objTables
        End Get
        Set(ByVal Value As CTableCollection)
            _objTables = Value
        End Set
    End Property
    Public Property Capsules() As CCapsuleCollection
        Get
            Return _objCapsules
        End Get
        Set(ByVal Value As CCapsuleCollection)
            _objCapsules = Value
        End Set
    End Property
    Public Property NumberOfRows() As Integer
        Get
            Return _intNumberOfRows
        End Get
        Set(ByVal Value As Integer)
            _intNumberOfRows = Value
        End Set
    End Property
#End Region
#Region " Constructor and Destructor "
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Positions the column; the parameterless overload leaves Width and Left at whatever
    ''' CShapeBase gives them.
    ''' </summary>
    Public Sub New(ByVal intWidth As Integer, ByVal intLeft As Integer)
        Width = intWidth
        Left = intLeft
    End Sub
#End Region
End Class
