Namespace Global.Ixnovia.Forms

    ''' <summary>A flat progress bar drawn in one colour (Barcolor) on the control's back colour, with a thin frame.</summary>
    Public Class ixnoviaProgressBar
        Inherits Control

        Private _minimum As Integer = 0
        Private _maximum As Integer = 100
        Private _value As Integer = 0
        Private _barcolor As Color = Color.SteelBlue

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Barcolor As Color
            Get
                Return _barcolor
            End Get
            Set(value As Color)
                _barcolor = value
                Invalidate()
            End Set
        End Property

        Public Property Minimum As Integer
            Get
                Return _minimum
            End Get
            Set(value As Integer)
                _minimum = value
                If _maximum < _minimum Then _maximum = _minimum
                Me.Value = _value
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return _maximum
            End Get
            Set(value As Integer)
                _maximum = value
                If _minimum > _maximum Then _minimum = _maximum
                Me.Value = _value
            End Set
        End Property

        ''' <summary>The position, kept between Minimum and Maximum.</summary>
        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(value As Integer)
                _value = System.Math.Max(_minimum, System.Math.Min(_maximum, value))
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim range As Integer = _maximum - _minimum
            Dim filled As Integer = If(range <= 0, 0, CInt((ClientSize.Width - 2) * CLng(_value - _minimum) \ range))
            Using brush As New SolidBrush(_barcolor)
                e.Graphics.FillRectangle(brush, 1, 1, filled, ClientSize.Height - 2)
            End Using
            Using pen As New Pen(_barcolor)
                e.Graphics.DrawRectangle(pen, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            End Using
        End Sub
    End Class

    ''' <summary>The focus colours of input controls, as the program's FormsStandards sets them.</summary>
    Public Class FormsStandards
        Inherits Global.Ixnovia.Application.EM3.FormsStandards
    End Class
End Namespace
