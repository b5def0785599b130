' Stand-in for the VB6 compatibility library's FixedLengthString, PanelArray and
' ToolStripMenuItemArray: only the members that RalmeNia's MainForm uses.
Imports System.ComponentModel

Namespace VB6

    ' A string that always holds exactly its fixed number of characters.
    Public Class FixedLengthString
        Private ReadOnly m_Length As Integer
        Private m_Value As String

        Public Sub New(ByVal MaxChars As Integer)
            m_Length = MaxChars
            Value = ""
        End Sub

        ' Longer text is cut, shorter text is padded with spaces.
        Public Property Value() As String
            Get
                Return m_Value
            End Get
            Set(ByVal NewValue As String)
                m_Value = Left(NewValue & Space(m_Length), m_Length)
            End Set
        End Property
    End Class

    ' Controls of one kind numbered by an index, as a VB6 control array.
    Public Class BaseControlArray(Of T)
        Inherits Component
        Implements ISupportInitialize

        Protected ReadOnly Indices As New Dictionary(Of T, Short)

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Overridable Sub SetIndex(ByVal o As T, ByVal Index As Short)
            Indices(o) = Index
        End Sub

        Public Function GetIndex(ByVal o As T) As Short
            Return Indices(o)
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return Indices.First(Function(p) p.Value = Index).Key
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class PanelArray
        Inherits BaseControlArray(Of Panel)

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    ' Raises Click with the clicked item as sender.
    Public Class ToolStripMenuItemArray
        Inherits BaseControlArray(Of ToolStripMenuItem)

        Public Event Click As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Public Overrides Sub SetIndex(ByVal o As ToolStripMenuItem, ByVal Index As Short)
            If Not Indices.ContainsKey(o) Then AddHandler o.Click, AddressOf ItemClick
            MyBase.SetIndex(o, Index)
        End Sub

        Private Sub ItemClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub
    End Class

End Namespace
