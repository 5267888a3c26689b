' Stand-in for the third-party WinFormResizer component, which no package registry serves. It
' scales its Target's layout from the reference screen the form was designed on to the screen it
' runs on, once the designer has finished setting it up.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace FengariSystem.Windows.Forms

    Public Class WinFormResizer
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String
        Public Property ReferenceDpi As Integer = 96
        Public Property ReferenceWidth As Integer = 1920
        Public Property ReferenceHeight As Integer = 1080
        Public Property Target As Control

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' Bounds follow the screen's size against the reference one; fonts, given in points,
        ''' also follow the screen's dpi against the reference dpi.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Target Is Nothing Then Exit Sub
            Dim Schermo As Rectangle = Screen.PrimaryScreen.Bounds
            Dim Fattore As New SizeF(CSng(Schermo.Width / ReferenceWidth), CSng(Schermo.Height / ReferenceHeight))
            Dim Dpi As Single
            Using g As Graphics = Target.CreateGraphics()
                Dpi = g.DpiY
            End Using
            Target.Scale(Fattore)
            ScalaCaratteri(Target, Math.Min(Fattore.Width, Fattore.Height) * ReferenceDpi / Dpi)
        End Sub

        ''' <summary>
        ''' Children go first, while it can still be told which of them take their parent's font:
        ''' those follow the parent and keep no font of their own.
        ''' </summary>
        Private Shared Sub ScalaCaratteri(ByVal Controllo As Control, ByVal Fattore As Single, Optional ByVal Ereditato As Boolean = False)
            For Each Figlio As Control In Controllo.Controls
                ScalaCaratteri(Figlio, Fattore, Figlio.Font Is Controllo.Font)
            Next
            If Not Ereditato Then
                Controllo.Font = New Font(Controllo.Font.FontFamily, Controllo.Font.Size * Fattore, Controllo.Font.Style)
            End If
        End Sub

    End Class

End Namespace
