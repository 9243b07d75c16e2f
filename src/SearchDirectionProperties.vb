' Holds eight Yes/No string settings, one per compass direction in which words may be placed, for
' editing in a PropGridX property grid. Of these, only W to E and N to S are visible in the grid
' and start as "Yes"; the other six are hidden by Browsable(False) and start as "No". Every setter
' stores the value and then calls FireDocumentGenerate from CPropertiesBase, so each edit requests
' a document update. Each property names one of the UITypeEditor subclasses below, which paints a
' small arrow bitmap, loaded from an embedded resource, next to the value in the grid.
Option Strict On
Option Explicit On 

Imports System.ComponentModel
Imports System.Drawing.Design
Imports PropGridX

''' <summary>
''' Defines the behavior of the need word directions settings.
''' </summary>
<System.ComponentModel.TypeConverterAttribute(GetType(OptionsConverter)), DescriptionAttribute("Expand to view the search direction options.")> Partial Public Class CSearchDirectionProperties
  Inherits CPropertiesBase

#Region " Class Constants and Variables "

  ''' <summary>
  ''' Passed to MExceptionHandler.HandleException so a reported exception can be traced to this
  ''' class.
  ''' </summary>
  Private m_strModuleName As String = "CSearchDirectionProperties"

#End Region ' Class Constants and Variables

#Region " Constructors/Destructors "

  ''' <summary>
  ''' Class constructor.
  ''' </summary>
  Public Sub New()

    Try

    Catch ex As Exception
      MExceptionHandler.HandleException(m_strModuleName, ex)
    End Try

  End Sub

#End Region ' Constructors/Destructors

#Region " Class Properties "

  ''' <summary>
  ''' Directions are held as strings shown through YesNoConverter rather than as Booleans; this one
  ''' starts as "Yes", so it is enabled on a new instance.
  ''' </summary>
  Private _searchWtoE As String = "Yes"

  ''' <summary>
  ''' Gets or sets the search W to E value.
  ''' </summary>
  <TypeConverter(GetType(YesNoConverter)),
      PropGridX.DisplayName("W to E"),
      Editor(GetType(ArrowWtoE), GetType(UITypeEditor)),
      DescriptionAttribute("Indicates whether words are placed in a West to East direction."), PropertyOrder(0)>
      Public Property SearchWtoE() As String
    Get
      Return _searchWtoE
    End Get
    Set(ByVal Value As String)
      ' The setter neither validates the text nor compares it with the old value, so any
      ' assignment, even of the same value, requests a document update.
      _searchWtoE = Value

      ' Request a doc update
      FireDocumentGenerate()
    End Set
  End Property

  ''' <summary>
  ''' Starts as "No"; Browsable(False) hides this property from the grid, so grid users cannot
  ''' change it, and its PropertyOrder of 1 matters only if it is shown again.
  ''' </summary>
  Private _searchNWtoSE As String = "No"

  ''' <summary>
  ''' Gets or sets the search NW to SE value.
  ''' </summary>
  <TypeConverter(GetType(YesNoConverter)),
      PropGridX.DisplayName("NW to SE"),
      Editor(GetType(ArrowNWtoSE), GetType(UITypeEditor)),
      Browsable(False),
      DescriptionAttribute("Indicates whether words are placed in a Northwest to Southeast direction."), PropertyOrder(1)>
  Public Property SearchNWtoSE() As String
    Get
      Return _searchNWtoSE
    End Get
    Set(ByVal Value As String)
      _searchNWtoSE = Value

      ' Request a doc update
      FireDocumentGenerate()
    End Set
  End Property

  ''' <summary>
  ''' Starts as "Yes" and is one of only two directions left visible in the grid, listed after W to
  ''' E by PropertyOrder(2).
  ''' </summary>
  Private _searchNtoS As String = "Yes"

  ''' <summary>
  ''' Gets or sets the search N to S value.
  ''' </summary>
  <TypeConverter(GetType(YesNoConverter)),
      PropGridX.DisplayName("N to S"),
      Editor(GetType(ArrowNtoS), GetType(UITypeEditor)),
      DescriptionAttribute("Indicates whether words are placed in a North to South direction."), PropertyOrder(2)>
  Public Property SearchNtoS() As String
    Get
      Return _searchNtoS
    End Get
    Set(ByVal Value As String)
      _searchNtoS = Value

      ' Request a doc update
      FireDocumentGenerate()
    End Set
  End Property

  ''' <summary>
  ''' Hidden diagonal direction defaulting to "No"; its ArrowNEtoSW editor is still attached but
  ''' only paints if the property is shown.
  ''' </summary>
  Private _searchNEtoSW As String = "No"

  ''' <summary>
  ''' Gets or sets the search NE to SW value.
  ''' </summary>
  <TypeConverter(GetType(YesNoConverter)),
      PropGridX.DisplayName("NE to SW"),
      Editor(GetType(ArrowNEtoSW), GetType(UITypeEditor)),
      Browsable(False),
      DescriptionAttribute("Indicates whether words are placed in a Northeast to Southwest direction."), PropertyOrder(3)>
  Public Property SearchNEtoSW() As String
    Get
      Return _searchNEtoSW
    End Get
    Set(ByVal Value As String)
      _searchNEtoSW = Value

      ' Request a doc update
      FireDocumentGenerate()
    End Set
  End Property

  ''' <summary>
  ''' Reverse of W to E; hidden and "No" by default, so a new instance never turns this direction on
  ''' unless code sets it.
  ''' </summary>
  Private _searchEtoW As String = "No"

  ''' <summary>
  ''' Gets or sets the search E to W value.
  ''' </summary>
  <TypeConverter(GetType(YesNoConverter)),
      PropGridX.DisplayName("E to W"),
      Editor(GetType(ArrowEtoW), GetType(UITypeEditor)),
      Browsable(False),
      DescriptionAttribute("Indicates whether words are placed in an East to West direction."), PropertyOrder(4)>
  Public Property SearchEtoW() As String
    Get
      Return _searchEtoW
    End Get
    Set(ByVal Value As String)
      _searchEtoW = Value

      ' Request a doc update
      FireDocumentGenerate()
    End Set
  End Property

  ''' <summary>
  ''' Hidden, "No" by default; PropertyOrder(5) keeps the eight directions in a fixed sequence
  ''' whenever they are listed.
  ''' </summary>
  Private _searchSEtoNW As String = "No"

  ''' <summary>
  ''' Gets or sets the search SE to NW value.
  ''' </summary>
  <TypeConverter(GetType(YesNoConverter)),
      PropGridX.DisplayName("SE to NW"),
      Editor(GetType(ArrowSEtoNW), GetType(UITypeEditor)),
      Browsable(False),
      DescriptionAttribute("Indicates whether words are placed in a Southeast to Northwest direction."), PropertyOrder(5)>
  Public Property SearchSEtoNW() As String
    Get
      Return _searchSEtoNW
    End Get
    Set(ByVal Value As String)
      _searchSEtoNW = Value

      ' Request a doc update
      FireDocumentGenerate()
    End Set
  End Property

  ''' <summary>
  ''' Reverse of N to S, hidden and "No" by default like every direction here except W to E and N to
  ''' S.
  ''' </summary>
  Private _searchStoN As String = "No"

  ''' <summary>
  ''' Gets or sets the search S to N value.
  ''' </summary>
  <TypeConverter(GetType(YesNoConverter)),
      PropGridX.DisplayName("S to N"),
      Editor(GetType(ArrowStoN), GetType(UITypeEditor)),
      Browsable(False),
      DescriptionAttribute("Indicates whether words are placed in a South to North direction."), PropertyOrder(6)>
  Public Property SearchStoN() As String
    Get
      Return _searchStoN
    End Get
    Set(ByVal Value As String)
      _searchStoN = Value

      ' Request a doc update
      FireDocumentGenerate()
    End Set
  End Property

  ''' <summary>
  ''' Last in PropertyOrder (7); hidden with a "No" default.
  ''' </summary>
  Private _searchSWtoNE As String = "No"

  ''' <summary>
  ''' Gets or sets the search SW to NE value.
  ''' </summary>
  <TypeConverter(GetType(YesNoConverter)),
      PropGridX.DisplayName("SW to NE"),
      Editor(GetType(ArrowSWtoNE), GetType(UITypeEditor)),
      Browsable(False),
      DescriptionAttribute("Indicates whether words are placed in a Southwest to Northeast direction."), PropertyOrder(7)>
  Public Property SearchSWtoNE() As String
    Get
      Return _searchSWtoNE
    End Get
    Set(ByVal Value As String)
      _searchSWtoNE = Value

      ' Request a doc update
      FireDocumentGenerate()
    End Set
  End Property

#End Region ' Class Properties

End Class


#Region " Classes "

''' <summary>
''' Paints the N-to-S arrow beside the property value in the grid; this is the only arrow editor
''' without a Try/Catch, so a load or drawing error goes straight back to the caller.
''' </summary>
Public Class ArrowNtoS
  Inherits UITypeEditor

  ''' <summary>
  ''' Class constructor.
  ''' </summary>
  Public Sub New()
  End Sub

  Public Overloads Overrides Function GetPaintValueSupported( _
                                                                                                    ByVal context As ITypeDescriptorContext) _
                                                                                            As Boolean

    ' Returning True for any context tells the grid to reserve a swatch and call PaintValue.
    Return True
  End Function

  Public Overloads Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)
    Dim b As Bitmap

    ' Bitmap(Type, String) looks this name up as an embedded resource scoped by the type's
    ' namespace, so the .bmp must be embedded under the matching name.
    Dim iconName As String = "ArrowNtoS.bmp"

    b = New Bitmap(GetType(ArrowNtoS), iconName)
    ' DrawImage stretches the bitmap to e.Bounds, so the source image size does not need to match
    ' the swatch.
    e.Graphics.DrawImage(b, e.Bounds)
    ' The bitmap is released after each paint and reloaded from the resource on the next repaint.
    b.Dispose()

  End Sub

End Class

Public Class ArrowNEtoSW
  Inherits UITypeEditor

  ''' <summary>
  ''' Names this editor when exceptions are handed to MExceptionHandler.
  ''' </summary>
  Private m_strModuleName As String = "ArrowNEtoSW"

  ''' <summary>
  ''' Class constructor.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  Public Overloads Overrides Function GetPaintValueSupported( _
                                                              ByVal context As ITypeDescriptorContext) As Boolean

    Return True
  End Function

  Public Overloads Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)
    ' Any failure to load or draw the arrow is passed to MExceptionHandler instead of reaching the
    ' property grid.
    Try
      Dim b As Bitmap

      Dim iconName As String = "ArrowNEtoSW.bmp"

      b = New Bitmap(GetType(ArrowNEtoSW), iconName)
      e.Graphics.DrawImage(b, e.Bounds)
      b.Dispose()

    Catch ex As Exception
      MExceptionHandler.HandleException(m_strModuleName, ex)
    End Try
  End Sub

End Class

''' <summary>
''' Draws the E-to-W arrow; identical to ArrowNEtoSW apart from the resource name and the module
''' name given to the handler.
''' </summary>
Public Class ArrowEtoW
  Inherits UITypeEditor

  Private m_strModuleName As String = "ArrowEtoW"

  ''' <summary>
  ''' Class constructor.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  Public Overloads Overrides Function GetPaintValueSupported( _
                                                              ByVal context As ITypeDescriptorContext) As Boolean

    Return True
  End Function

  Public Overloads Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)
    Try
      Dim b As Bitmap

      Dim iconName As String = "ArrowEtoW.bmp"

      ' Passing GetType(ArrowEtoW) ties the lookup to this class's assembly and namespace, so
      ' moving the class to another namespace would require renaming the embedded resource.
      b = New Bitmap(GetType(ArrowEtoW), iconName)
      e.Graphics.DrawImage(b, e.Bounds)
      b.Dispose()

    Catch ex As Exception
      MExceptionHandler.HandleException(m_strModuleName, ex)
    End Try
  End Sub

End Class

''' <summary>
''' Draws the SE-to-NW arrow for the hidden SearchSEtoNW property.
''' </summary>
Public Class ArrowSEtoNW
  Inherits UITypeEditor

  Private m_strModuleName As String = "ArrowSEtoNW"

  ''' <summary>
  ''' Class constructor.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  Public Overloads Overrides Function GetPaintValueSupported( _
                                                              ByVal context As ITypeDescriptorContext) As Boolean

    Return True
  End Function

  Public Overloads Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)
    Try
      Dim b As Bitmap

      ' The resource name must match the embedded file exactly, or the Bitmap constructor throws
      ' and the catch below reports it.
      Dim iconName As String = "ArrowSEtoNW.bmp"

      b = New Bitmap(GetType(ArrowSEtoNW), iconName)
      e.Graphics.DrawImage(b, e.Bounds)
      b.Dispose()

    Catch ex As Exception
      MExceptionHandler.HandleException(m_strModuleName, ex)
    End Try
  End Sub

End Class

''' <summary>
''' Draws the S-to-N arrow for SearchStoN.
''' </summary>
Public Class ArrowStoN
  Inherits UITypeEditor

  Private m_strModuleName As String = "ArrowStoN"

  ''' <summary>
  ''' Class constructor.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  Public Overloads Overrides Function GetPaintValueSupported( _
                                                              ByVal context As ITypeDescriptorContext) As Boolean

    Return True
  End Function

  Public Overloads Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)
    Try
      Dim b As Bitmap

      Dim iconName As String = "ArrowStoN.bmp"

      b = New Bitmap(GetType(ArrowStoN), iconName)
      e.Graphics.DrawImage(b, e.Bounds)
      b.Dispose()

    Catch ex As Exception
      MExceptionHandler.HandleException(m_strModuleName, ex)
    End Try
  End Sub

End Class

''' <summary>
''' Draws the SW-to-NE arrow for SearchSWtoNE, following the same load, draw and dispose sequence.
''' </summary>
Public Class ArrowSWtoNE
  Inherits UITypeEditor

  Private m_strModuleName As String = "ArrowSWtoNE"

  ''' <summary>
  ''' Class constructor.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  Public Overloads Overrides Function GetPaintValueSupported( _
                                                              ByVal context As ITypeDescriptorContext) As Boolean

    Return True
  End Function

  Public Overloads Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)
    Try
      Dim b As Bitmap

      Dim iconName As String = "ArrowSWtoNE.bmp"

      b = New Bitmap(GetType(ArrowSWtoNE), iconName)
      e.Graphics.DrawImage(b, e.Bounds)
      b.Dispose()

    Catch ex As Exception
      MExceptionHandler.HandleException(m_strModuleName, ex)
    End Try
  End Sub

End Class

''' <summary>
''' Draws the W-to-E arrow for the visible SearchWtoE property, so this editor's swatch is one that
''' actually appears in the grid.
''' </summary>
Public Class ArrowWtoE
  Inherits UITypeEditor

  Private m_strModuleName As String = "ArrowWtoE"

  ''' <summary>
  ''' Class constructor.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  Public Overloads Overrides Function GetPaintValueSupported( _
                                                              ByVal context As ITypeDescriptorContext) As Boolean

    Return True
  End Function

  Public Overloads Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)
    Try
      Dim b As Bitmap

      Dim iconName As String = "ArrowWtoE.bmp"

      b = New Bitmap(GetType(ArrowWtoE), iconName)
      e.Graphics.DrawImage(b, e.Bounds)
      b.Dispose()

    Catch ex As Exception
      MExceptionHandler.HandleException(m_strModuleName, ex)
    End Try
  End Sub

End Class

''' <summary>
''' Draws the NW-to-SE arrow for SearchNWtoSE; like the other editors it ignores the property's
''' Yes/No value and always paints the same bitmap.
''' </summary>
Public Class ArrowNWtoSE
  Inherits UITypeEditor

  Private m_strModuleName As String = "ArrowNWtoSE"

  ''' <summary>
  ''' Class constructor.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  Public Overloads Overrides Function GetPaintValueSupported( _
                                                              ByVal context As ITypeDescriptorContext) As Boolean

    Return True
  End Function

  Public Overloads Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)
    Try
      Dim b As Bitmap

      Dim iconName As String = "ArrowNWtoSE.bmp"

      b = New Bitmap(GetType(ArrowNWtoSE), iconName)
      e.Graphics.DrawImage(b, e.Bounds)
      b.Dispose()

    Catch ex As Exception
      ' Exceptions are routed with this class's module name, so reports identify which arrow
      ' failed.
      MExceptionHandler.HandleException(m_strModuleName, ex)
    End Try
  End Sub

End Class

#End Region ' Classes
