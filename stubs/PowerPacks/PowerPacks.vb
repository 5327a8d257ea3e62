' Stand-in for the Visual Basic Power Packs shapes (Microsoft.VisualBasic.PowerPacks), which this
' machine lacks: the ShapeContainer and LineShapes that Ctrl006's designer places. The container
' is a plain control that draws its lines.
Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public Class ShapeContainer
        Inherits Control

        Public ReadOnly Property Shapes As ShapeCollection

        Public Sub New()
            Shapes = New ShapeCollection(Me)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each Figura As Shape In Shapes
                Figura.Dibujar(e.Graphics)
            Next
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)

        Private ReadOnly Contenedor As ShapeContainer

        Friend Sub New(ByVal Contenedor As ShapeContainer)
            Me.Contenedor = Contenedor
        End Sub

        Public Sub AddRange(ByVal Figuras() As Shape)
            For Each Figura As Shape In Figuras
                Add(Figura)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Shape)
            MyBase.InsertItem(index, item)
            item.Parent = Contenedor
            Contenedor.Invalidate()
        End Sub
    End Class

    Public MustInherit Class Shape
        Inherits System.ComponentModel.Component

        Public Property Name As String
        Public Property Parent As ShapeContainer

        Friend MustOverride Sub Dibujar(ByVal Grafico As Graphics)

        ' A shape that moves is drawn again where it now stands.
        Protected Sub Cambiado()
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub
    End Class

    Public Class LineShape
        Inherits Shape

        Private Extremos(3) As Integer

        Public Property X1 As Integer
            Get
                Return Extremos(0)
            End Get
            Set(ByVal value As Integer)
                Extremos(0) = value
                Cambiado()
            End Set
        End Property

        Public Property Y1 As Integer
            Get
                Return Extremos(1)
            End Get
            Set(ByVal value As Integer)
                Extremos(1) = value
                Cambiado()
            End Set
        End Property

        Public Property X2 As Integer
            Get
                Return Extremos(2)
            End Get
            Set(ByVal value As Integer)
                Extremos(2) = value
                Cambiado()
            End Set
        End Property

        Public Property Y2 As Integer
            Get
                Return Extremos(3)
            End Get
            Set(ByVal value As Integer)
                Extremos(3) = value
                Cambiado()
            End Set
        End Property

        Friend Overrides Sub Dibujar(ByVal Grafico As Graphics)
            ' Every line is drawn with the same one-pixel window-text pen, because this stub has
            ' none of the BorderColor, BorderWidth and BorderStyle properties that the Power Packs
            ' LineShape draws with.
            Grafico.DrawLine(SystemPens.WindowText, X1, Y1, X2, Y2)
        End Sub
    End Class

End Namespace
