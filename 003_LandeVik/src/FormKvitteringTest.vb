''' <summary>
''' Shows a receipt page from a local file in a web browser control and prints it through the
''' PrintKvittering given to the constructor. The page property must be set before the form loads,
''' because the Load handler is the only place that navigates to the file, and an empty path shows
''' nothing.
''' </summary>
Public Class FormKvitteringTest

#Region "Felter"

    Private pKvit As PrintKvittering = Nothing
    Private fName As String

#End Region

#Region "Konstruktør"

    Public Sub New(t As PrintKvittering)
        pKvit = t
        InitializeComponent()
    End Sub

#End Region

#Region "GUI Funktioner"

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    Private Sub FormKvitteringTest_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If Not String.IsNullOrEmpty(fName) Then
            WebBrowser1.Navigate("file://" & fName)
        End If

    End Sub

#End Region

#Region "Properties"

    Public Property page As String
        Get
            Return fName
        End Get
        Set(value As String)
            fName = value
        End Set
    End Property

#End Region

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click

        If pKvit IsNot Nothing Then
            pKvit.Print()
        End If

    End Sub

End Class
