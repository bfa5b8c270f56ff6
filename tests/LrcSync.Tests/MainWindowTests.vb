Imports LrcSync

Public Class MainWindowTests

    <Fact>
    Public Sub StartUp_PreparesGridsSpeedAndPlugins()
        Dim f As frmMain = NewMain()
        Try
            ' The speed list starts at 100%, and the private playback speed is the Decimal 1.
            Assert.Equal("100%", f.cbMediaSpeed.SelectedItem)
            Assert.Equal(1D, Peek(f, "dMediaPlaybackSpeed"))
            Assert.True(f.iGridLyrics.Cols.KeyExists("text"))
            Assert.True(f.ImageList20.Images.ContainsKey(CStr(f.cmdPreviewColor.Appearance.Image)))
            ' The search item must be in the plugin menu once startup finishes.
            Assert.Contains(f.ToolStripMenuItem1.DropDownItems.Cast(Of ToolStripItem)(), Function(i) i.Text = "Search LrcLib.Net")
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EveryForm_IsBuiltWithItsResources()
        ' Every concrete Form type in the program's assembly is built with its parameterless
        ' constructor and must load an icon. Using disposes each form straight after the check.
        Dim forms = GetType(frmMain).Assembly.GetTypes().Where(Function(t) GetType(Form).IsAssignableFrom(t) AndAlso Not t.IsAbstract).ToList()
        Assert.True(forms.Count >= 15)
        For Each t As Type In forms
            Using f As Form = CType(Activator.CreateInstance(t), Form)
                Assert.NotNull(f.Icon)
            End Using
        Next
    End Sub

End Class
