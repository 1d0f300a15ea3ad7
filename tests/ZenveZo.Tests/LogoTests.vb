Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Public Class LogoTests

    <Fact>
    Public Sub EachLogoOpensItsAddress()
        ' Logo clicks are recorded in calls.log in the working directory, not in the install
        ' folder.
        Dim calls As Func(Of String()) = CallsLog(Environment.CurrentDirectory)
        ' OnClick is protected, so reflection calls it to raise Click on each picture box.
        Dim click As MethodInfo = GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic)
        Using form As PDIU = StartForm()
            click.Invoke(form.PictureBox1, {EventArgs.Empty})
            click.Invoke(form.PictureBox2, {EventArgs.Empty})
            Assert.Equal({"Open http://www.vendor.example", "Open http://www.forcepoint.com"}, calls())
        End Using
    End Sub

End Class
