' Stand-in for the Infragistics Win editors and buttons (a commercial library not available here),
' written from the callers in src/ with only the members they use.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win
    Public Enum DefaultableBoolean
        [True]
        [False]
    End Enum

    Public Enum UIElementBorderStyle
        None
        Raised
    End Enum

    Public Class Appearance
        Public Property BackColor As Color
        Public Property BackColorDisabled2 As Color
        Public Property ForeColor As Color
        Public Property BorderColor As Color
    End Class

    Public Class ValueListItem
        Public Property DataValue As Object
        Public Property DisplayText As String
    End Class
End Namespace

Namespace Infragistics.Win.Misc
    Public Class UltraButton
        Inherits Button
    End Class
End Namespace

Namespace Infragistics.Win.UltraWinEditors
    Public Class UltraCheckEditor
        Inherits CheckBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A set of option buttons, one per item, of which one is checked.</summary>
    Public Class UltraOptionSet
        Inherits Panel
        Implements ISupportInitialize

        Private index As Integer = -1
        Public Property Appearance As Appearance
        Public Shadows Property BorderStyle As UIElementBorderStyle
        Public Property ItemSpacingVertical As Integer
        Public ReadOnly Property Items As New List(Of ValueListItem)

        ''' <summary>The index of the checked item; the designer sets it before it adds the items.</summary>
        Public Property CheckedIndex As Integer
            Get
                Return index
            End Get
            Set(value As Integer)
                index = value
                For i = 0 To Controls.Count - 1
                    CType(Controls(i), RadioButton).Checked = (i = value)
                Next
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>Lays out one option button per item once the designer has added them.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Controls.Clear()
            Dim top = 0
            For i = 0 To Items.Count - 1
                Dim position = i
                Dim button As New RadioButton With {.Text = Items(i).DisplayText, .UseMnemonic = False, .Checked = (i = index),
                    .Bounds = New Rectangle(0, top, Width, Font.Height + 2)}
                AddHandler button.CheckedChanged, Sub() If button.Checked Then index = position
                Controls.Add(button)
                top += button.Height + ItemSpacingVertical
            Next
        End Sub
    End Class
End Namespace
