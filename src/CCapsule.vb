''' <summary>
''' The answer outline of one placed word. X1/Y1 and X2/Y2 are the centres of the start and end
''' cells in page units; CellStart and CellEnd are those cells' indexes in the word search table.
''' Drawn either as a line through the centres or as a capsule (two side lines joined by a
''' half-circle at each end) with Color and LineWidth.
''' </summary>
Public Class CCapsule
    Inherits CLine
#Region " Properties and Fields "
    Private m_strModuleName As String = "CCapsule"
    Private _intCellStart As Integer = 0
    Private _intCellEnd As Integer = 0
    Private _sngLineWidth As Single = 1
    Private _objLineL As New CLine
    Private _objLineR As New CLine
    Private _objLineC As New CLine
    Private _objBezierStart As New CBezier
    Private _objBezierEnd As New CBezier
    Public Property CellStart() As Integer
        Get
            Return _intCellStart
        End Get
        Set(ByVal Value As Integer)
            _intCellStart = Value
        End Set
    End Property
    Public Property CellEnd() As Integer
        Get
            Return _intCellEnd
        End Get
        Set(ByVal Value As Integer)
            _intCellEnd = Value
        End Set
    End Property
    Public Property LineWidth() As Single
        Get
            Return _sngLineWidth
        End Get
        Set(ByVal Value As Single)
            _sngLineWidth = Value
        End Set
    End Property
    ''' <summary>
    ''' Side lines and end curves, set by GetCapsuleDimensions, and centre line, set by
    ''' GetLineDimensions, in screen units.
    ''' </summary>
    Public ReadOnly Property LineL() As CLine
        Get
            Return _objLineL
        End Get
    End Property
    Public ReadOnly Property LineR() As CLine
        Get
            Return _objLineR
        End Get
    End Property
    Public ReadOnly Property LineC() As CLine
        Get
            Return _objLineC
        End Get
    End Property
    Public ReadOnly Property BezierStart() As CBezier
        Get
            Return _objBezierStart
        End Get
    End Property
    Public ReadOnly Property BezierEnd() As CBezier
        Get
            Return _objBezierEnd
        End Get
    End Property
#End Region
#Region " Methods "
    ''' <summary>
    ''' Centre line from the start cell centre to the end cell centre, mapped to the screen as
    ''' page value × zoom − offset.
    ''' </summary>
    Public Sub GetLineDimensions(ByVal sngZoom As Single, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer)
        Try
            LineC.X1 = X1 * sngZoom - intLeftOffSet
            LineC.Y1 = Y1 * sngZoom - intTopOffSet
            LineC.X2 = X2 * sngZoom - intLeftOffSet
            LineC.Y2 = Y2 * sngZoom - intTopOffSet
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub
    ''' <summary>
    ''' A capsule around the centre line: the two side lines lie a radius r (a little under half
    ''' the cell) on either side, and each end is closed by a Bezier half-circle whose control
    ''' points stand 4/3 r beyond the end. A one-letter word takes its axis from Direction.
    ''' </summary>
    Public Sub GetCapsuleDimensions(ByVal sngZoom As Single, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer)
        Dim sngX1, sngY1, sngX2, sngY2, sngDX, sngDY, sngLength, sngR, sngNX, sngNY, sngK As Single
        Try
            sngX1 = X1 * sngZoom - intLeftOffSet
            sngY1 = Y1 * sngZoom - intTopOffSet
            sngX2 = X2 * sngZoom - intLeftOffSet
            sngY2 = Y2 * sngZoom - intTopOffSet
            sngDX = sngX2 - sngX1
            sngDY = sngY2 - sngY1
            If sngDX = 0 And sngDY = 0 Then
                ' Directions 0 to 7 are N→S, NE→SW, E→W, SE→NW, S→N, SW→NE, W→E, NW→SE.
                Dim arrDX() As Single = {0, -1, -1, -1, 0, 1, 1, 1}
                Dim arrDY() As Single = {1, 1, 0, -1, -1, -1, 0, 1}
                sngDX = arrDX(Direction And 7)
                sngDY = arrDY(Direction And 7)
            End If
            sngLength = CSng(Math.Sqrt(sngDX * sngDX + sngDY * sngDY))
            sngDX = sngDX / sngLength
            sngDY = sngDY / sngLength
            sngR = CellWidth * sngZoom * 0.42F
            sngK = sngR * 4 / 3
            ' Unit normal to the word's direction.
            sngNX = -sngDY
            sngNY = sngDX
            LineL.X1 = sngX1 + sngR * sngNX
            LineL.Y1 = sngY1 + sngR * sngNY
            LineL.X2 = sngX2 + sngR * sngNX
            LineL.Y2 = sngY2 + sngR * sngNY
            LineR.X1 = sngX1 - sngR * sngNX
            LineR.Y1 = sngY1 - sngR * sngNY
            LineR.X2 = sngX2 - sngR * sngNX
            LineR.Y2 = sngY2 - sngR * sngNY
            BezierStart.Point1 = New PointF(LineL.X1, LineL.Y1)
            BezierStart.Point2 = New PointF(LineL.X1 - sngK * sngDX, LineL.Y1 - sngK * sngDY)
            BezierStart.Point3 = New PointF(LineR.X1 - sngK * sngDX, LineR.Y1 - sngK * sngDY)
            BezierStart.Point4 = New PointF(LineR.X1, LineR.Y1)
            BezierEnd.Point1 = New PointF(LineL.X2, LineL.Y2)
            BezierEnd.Point2 = New PointF(LineL.X2 + sngK * sngDX, LineL.Y2 + sngK * sngDY)
            BezierEnd.Point3 = New PointF(LineR.X2 + sngK * sngDX, LineR.Y2 + sngK * sngDY)
            BezierEnd.Point4 = New PointF(LineR.X2, LineR.Y2)
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub
#End Region
#Region " Nested Types "
    ''' <summary>
    ''' The four points of one cubic Bezier curve.
    ''' </summary>
    Public Class CBezier
        Public Point1 As PointF
        Public Point2 As PointF
        Public Point3 As PointF
        Public Point4 As PointF
    End Class
#End Region
End Class
