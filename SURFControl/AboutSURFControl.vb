''' <summary>
''' Help > About: the product name, version, copyright and description from the assembly
''' attributes (the same AssemblyInfo as My.Application.Info). Shown modeless through the default
''' instance; OK closes it.
''' </summary>
Public NotInheritable Class AboutSURFControl

    Private Sub AboutSURFControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The program's own assembly: My.Application.Info reads the entry assembly, which is this
        ' one when SURFControl runs, but the test runner when tests open the box.
        Dim info As New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(GetType(AboutSURFControl).Assembly)

        ' The title falls back to the assembly name, the product name to the title.
        Dim title As String = info.Title
        If String.IsNullOrEmpty(title) Then
            title = info.AssemblyName
        End If
        Dim product As String = info.ProductName
        If String.IsNullOrEmpty(product) Then
            product = title
        End If

        Me.Text = "About " & title
        LabelProductName.Text = product
        LabelVersion.Text = "Version " & info.Version.ToString()
        LabelCopyright.Text = info.Copyright
        LabelCopyright.Visible = Not String.IsNullOrEmpty(info.Copyright)
        TextBoxDescription.Text = info.Description
        TextBoxDescription.Visible = Not String.IsNullOrEmpty(info.Description)
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
