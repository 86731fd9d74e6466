Public Class FormsTests
    <Fact>
    Public Sub EveryFormOpensAndCloses()
        Machine.Reset()
        Dim formTypes = GetType(Installer).Assembly.GetTypes().Where(Function(t) t.IsSubclassOf(GetType(Form))).ToList()
        Assert.Equal(11, formTypes.Count)
        For Each formType As Type In formTypes
            Dim loaded As Boolean = False
            Using f As Form = CType(Activator.CreateInstance(formType), Form)
                AddHandler f.Load, Sub() loaded = True
                f.Show()
                Application.DoEvents()
                Assert.True(f.Visible AndAlso loaded, formType.Name)
                f.Close()
                Assert.False(f.Visible, formType.Name)
            End Using
        Next
    End Sub
End Class
