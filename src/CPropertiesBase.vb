Imports System
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports Xceed.Grid
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Rendering
Imports DevComponents.DotNetBar.Design
Imports ZallaLor.WordSearchFactoryLite.MyEventArgs

''' <summary>
''' Derived property classes call the Fire methods below because Visual Basic lets only the
''' declaring class use RaiseEvent on these events.
''' </summary>
Public Class CPropertiesBase
    ' This class is the parent of each of the property classes that are assigned for each printed object: Word Search, Problems, Answers, Instructions.
    'It is difficult to have a constructor.  We use one parent class so that we can fire events 
    'This allows firing an event from a .net component, where firing the event directly from the derived class would just raise an error
    Public Event DocumentGenerate(ByVal sender As Object, ByVal e As DocumentGenerateEventArgs)
    Public Event DocumentRefresh(ByVal sender As Object, ByVal e As DocumentRefreshEventArgs)
    Public Event SelectGridItem(ByVal sender As Object, ByVal e As SelectGridItemEventArgs)
    Public Event CheckBadWords(ByVal sender As Object, ByVal e As CheckBadWordsEventArgs)
    Public Event ChangeSquareSize(ByVal sender As Object, ByVal e As ChangeSquareSizeEventArgs)

    ''' <summary>
    ''' Each Fire method passes Me as sender, so handlers receive the derived property object. With
    ''' no handler attached, nothing happens.
    ''' </summary>
    Public Sub FireDocumentGenerate()
        RaiseEvent DocumentGenerate(Me, New DocumentGenerateEventArgs())
    End Sub
    Public Sub FireDocumentRefresh()
        RaiseEvent DocumentRefresh(Me, New DocumentRefreshEventArgs())
    End Sub
    Public Sub FireSelectGridItem(ByVal strName As String)
        RaiseEvent SelectGridItem(Me, New SelectGridItemEventArgs(strName))
    End Sub
    Public Sub FireCheckBadWords()
        RaiseEvent CheckBadWords(Me, New CheckBadWordsEventArgs())
    End Sub
    ''' <summary>
    ''' sngSize is passed on unchanged in the event arguments; no range is checked here.
    ''' </summary>
    Public Sub FireChangeSquareSize(ByVal sngSize As Single)
        RaiseEvent ChangeSquareSize(Me, New ChangeSquareSizeEventArgs(sngSize))
    End Sub
    ''' <summary>
    ''' Passes a nested object's refresh on as this object's, so one handler serves a header or footer.
    ''' </summary>
    Protected Sub ChildRefresh(ByVal sender As Object, ByVal e As DocumentRefreshEventArgs)
        If Not LoadingProperties Then FireDocumentRefresh()
    End Sub
    ' Set this to true when the property object is initially loading and populating or appending properties
    Public LoadingProperties As Boolean = False
    ''' <summary>
    ''' Defaults to False, like LoadingProperties; nothing in this class reads or sets it.
    ''' </summary>
    Public LoadingLocalProperty As Boolean = False
End Class

Public Class DocumentGenerateEventArgs
    Inherits System.EventArgs
    Public Sub New()
        MyBase.new()
    End Sub
End Class

Public Class DocumentRefreshEventArgs
    Inherits System.EventArgs
    Public Sub New()
        MyBase.new()
    End Sub
End Class

Public Class CheckBadWordsEventArgs
    Inherits System.EventArgs
    Public Sub New()
        MyBase.new()
    End Sub
End Class
