Friend Class CheckedComboBox
    Inherits Control

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class

Public Class CCBoxItem
    Private val As String
    Private names As String

    Public Property Value() As String
        Get
            Return val
        End Get

        Set(ByVal value As String)
            val = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return names
        End Get

        Set(ByVal value As String)
            names = value
        End Set
    End Property

    Public Sub New()
    End Sub


    Public Sub New(ByVal itemName As String, ByVal val As String)
        Me.Name = itemName
        ' Me.val is the field; the bare val is the parameter, which shadows the field inside this
        ' constructor.
        Me.val = val
    End Sub

    ''' <summary>
    ''' Only the name is quoted; a Nothing name or value formats as empty text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format("name: '{0}', value: {1}", Name, val)
    End Function

End Class
