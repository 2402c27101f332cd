' test.runsettings points Mono's registry at a folder of the test run's own.
Public Class RegistryTests
    <Fact>
    Public Sub ShortcutEntryIsWrittenThenRemoved()
        Registry.ClassesRoot.CreateSubKey(".lnk").SetValue("", "lnkfile")
        Registry.ClassesRoot.CreateSubKey("lnkfile").Close()
        Try
            Dim checks As New List(Of Boolean), command As Object = Nothing
            Dim click As Action(Of Form) =
                Sub(f)
                    Dim m As UraMemo.Form1 = f
                    checks.Add(m.St1.Checked)
                    m.St1.PerformClick()
                    checks.Add(m.St1.Checked)
                    command = Registry.ClassesRoot.OpenSubKey("lnkfile\shell\裏メモ\command")?.GetValue("")
                    f.Close()
                End Sub
            Assert.Equal({"裏メモ Ver1.0.0"}, Run({}, click))
            Assert.Matches("^""[^""]+"" ""%1""$", command)
            ' A new window reads the entry back, and a click on the checked item removes it.
            Assert.Equal({"裏メモ Ver1.0.0"}, Run({}, click))
            Assert.Equal({False, True, True, False}, checks)
            Assert.Null(Registry.ClassesRoot.OpenSubKey("lnkfile\shell\裏メモ"))
        Finally
            Registry.ClassesRoot.DeleteSubKeyTree(".lnk")
            Registry.ClassesRoot.DeleteSubKeyTree("lnkfile")
        End Try
    End Sub

    <Fact>
    Public Sub MissingFileTypeKeyFallsBackToTheExtension()
        ' .jpg names a file type that has no key of its own; .bmp has no key at all.
        Registry.ClassesRoot.CreateSubKey(".jpg").SetValue("", "jpegfile")
        Try
            Dim checks As New List(Of Boolean)
            Assert.Equal({"裏メモ Ver1.0.0"}, Run({}, Sub(f)
                                                        Dim m As UraMemo.Form1 = f
                                                        m.St3.PerformClick()
                                                        m.St4.PerformClick()
                                                        checks.AddRange({m.St3.Checked, m.St4.Checked})
                                                        f.Close()
                                                    End Sub))
            Assert.Equal({True, False}, checks)
            Assert.NotNull(Registry.ClassesRoot.OpenSubKey(".jpg\shell\裏メモ\command"))
            Assert.Equal({".jpg"}, Registry.ClassesRoot.GetSubKeyNames())
        Finally
            Registry.ClassesRoot.DeleteSubKeyTree(".jpg")
        End Try
    End Sub
End Class
