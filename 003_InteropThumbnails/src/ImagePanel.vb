' A borderless Panel that paints its own rectangular border: the configurable BorderColor and
' BorderWidth when selected, a fixed dark color at the same width otherwise. Each property setter
' stores its value and calls Refresh, so the border repaints at once. SampleTime and
' CurrentPosition are only carried for the owner to read back.
Imports System.Drawing
Imports System.Windows.Forms

Public Class ImagePanel
    Inherits Panel
    Private m_selected As Boolean = False
    Private m_borderWidth As Integer = 2
    Private m_borderColor As Drawing.Color = Drawing.Color.OrangeRed
    Private m_sampleTime As Double
    Private m_currentPosition As Double

    Public Sub New()
        ' Turning off the built-in border leaves the rectangle drawn in the Paint handler as the
        ' only border.
        Me.BorderStyle = Windows.Forms.BorderStyle.None
    End Sub

    Public Property isSelected As Boolean
        Get
            Return m_selected
        End Get
        Set(value As Boolean)
            m_selected = value
            Me.Refresh()
        End Set
    End Property

    Public Property SampleTime As Double
        Get
            Return m_sampleTime
        End Get
        Set(value As Double)
            m_sampleTime = value
            Me.Refresh()
        End Set
    End Property

    Public Property CurrentPosition As Double
        Get
            Return m_currentPosition
        End Get
        Set(value As Double)
            m_currentPosition = value
            Me.Refresh()
        End Set
    End Property

    Public Property BorderWidth() As Integer
        Get
            Return m_borderWidth
        End Get
        Set(ByVal value As Integer)
            ' Negative widths are stored as their absolute value, so -3 becomes 3.
            m_borderWidth = Math.Abs(value)
            Me.Refresh()
        End Set
    End Property

    Public Property BorderColor() As Drawing.Color
        Get
            Return m_borderColor
        End Get
        Set(ByVal value As Drawing.Color)
            m_borderColor = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Overridable so a derived panel can replace the drawing. Any exception while drawing is
    ''' swallowed, leaving the panel without a border.
    ''' </summary>
    Public Overridable Sub MyPanel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Try
            If m_selected Then
                ' The pen is disposed after every paint.
                Using borderPen As New Pen(m_borderColor, m_borderWidth)
                    e.Graphics.DrawRectangle(borderPen, Me.ClientRectangle)
                End Using
            Else
                Using borderPen As New Pen(Color.FromArgb(58, 65, 72), m_borderWidth)
                    e.Graphics.DrawRectangle(borderPen, Me.ClientRectangle)
                End Using
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
