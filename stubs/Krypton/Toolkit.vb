' Stand-in for the Krypton toolkit (ComponentFactory.Krypton.Toolkit), which no registry here
' serves: plain Windows Forms controls with only the members that the project's forms use.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace ComponentFactory.Krypton.Toolkit

    Public Enum PaletteModeManager
        Office2010Black
    End Enum

    Public Enum PaletteBackStyle
        PanelCustom3
        GridBackgroundSheet
    End Enum

    ''' <summary>Holds the palette that the forms ask for; the stand-in draws plain controls.</summary>
    Public Class KryptonManager
        Inherits Component
        Public Property GlobalPaletteMode As PaletteModeManager

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
    End Class

    Public Class KryptonForm
        Inherits Form
    End Class

    Public Class KryptonPanel
        Inherits Panel
        Implements ISupportInitialize
        Public Property PanelBackStyle As PaletteBackStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class KryptonButton
        Inherits Button
        Public ReadOnly Property Values As ButtonValues

        Public Sub New()
            Values = New ButtonValues(Me)
        End Sub

        ''' <summary>The button's image and text, as the designer sets them.</summary>
        Public Class ButtonValues
            Private ReadOnly owner As Button

            Public Sub New(owner As Button)
                Me.owner = owner
            End Sub

            Public Property Image As Image
                Get
                    Return owner.Image
                End Get
                Set(value As Image)
                    owner.Image = value
                End Set
            End Property

            Public Property Text As String
                Get
                    Return owner.Text
                End Get
                Set(value As String)
                    owner.Text = value
                End Set
            End Property
        End Class
    End Class

    Public Class KryptonDataGridView
        Inherits DataGridView
        Public ReadOnly Property StateCommon As GridStyle

        Public Sub New()
            StateCommon = New GridStyle(Me)
        End Sub

        ''' <summary>A right click on a row asks for the row's menu, as the grid does on Windows (Mono never asks).</summary>
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim fila As Integer = HitTest(e.X, e.Y).RowIndex
            If e.Button = MouseButtons.Right AndAlso fila >= 0 AndAlso DataSource IsNot Nothing Then
                OnRowContextMenuStripNeeded(New DataGridViewRowContextMenuStripNeededEventArgs(fila))
            End If
        End Sub

        ''' <summary>The grid's background colour and style, as the designer sets them.</summary>
        Public Class GridStyle
            Public ReadOnly Property Background As GridBackground
            Public Property BackStyle As PaletteBackStyle

            Public Sub New(owner As DataGridView)
                Background = New GridBackground(owner)
            End Sub
        End Class

        Public Class GridBackground
            Private ReadOnly owner As DataGridView

            Public Sub New(owner As DataGridView)
                Me.owner = owner
            End Sub

            Public Property Color1 As Color
                Get
                    Return owner.BackgroundColor
                End Get
                Set(value As Color)
                    owner.BackgroundColor = value
                End Set
            End Property
        End Class
    End Class
End Namespace
