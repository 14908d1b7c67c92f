Imports System.IO

Public Class ExportTests

    <Fact>
    Public Sub ExportPutsEachTickedChartOnASlide()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            oHost.InstallMilestones()
            ' Three charts are made, with Charlie in the Sub subfolder; the profile points the
            ' export form at them and includes subfolders.
            Dim sCharts = MakeCharts(oHost)
            oHost.SetProfile("fldLookIn", sCharts)
            oHost.SetProfile("chkSubDir", "True")
            Dim frm = oHost.ShowMain()
            Dim sListed As String() = Nothing
            oHost.OnForm(Of frmExport)(
                Sub(f)
                    ' The list is taken before any export: sorted by name, with Charlie from the
                    ' subfolder included.
                    sListed = Names(f)
                    ' With nothing ticked, the export only asks for ticks and writes nothing.
                    f.btnExport.PerformClick()
                    f.lvFiles.Items(0).Checked = True
                    f.lvFiles.Items(2).Checked = True
                    ' With the first and third entries ticked, two slides are exported in list
                    ' order.
                    f.btnExport.PerformClick()
                    f.Close()
                End Sub)
            frm.ExportToPowerPointToolStripMenuItem.PerformClick()
            Assert.Equal({"Alpha.mlj", "Bravo.mlj", "Charlie.mlj"}, sListed)
            Assert.Equal({"Please tick the charts to export.",
                          "2 chart(s) exported. The presentation was saved to " & sCharts & "\Critical Path Charts.pptx"}, oHost.Messages)
            ' The stub presentation lists each slide's picture, a .jpg beside each chart in that
            ' chart's own folder, which the stub's AddPicture needs to exist. Unticked Bravo gets
            ' no slide.
            Assert.Equal({"Slide 1" & vbTab & Path.Combine(sCharts, "Alpha.jpg"), "Slide 2" & vbTab & Path.Combine(sCharts, "Sub", "Charlie.jpg")},
                         File.ReadAllLines(Path.Combine(sCharts, "Critical Path Charts.pptx")))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheFolderAndSubfolderChoicesAreKeptInTheProfile()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            ' Set directly, because this test opens frmExport on its own rather than through
            ' ShowMain.
            sMilesVersion = ".mlj"
            Dim sCharts = MakeCharts(oHost)
            Dim frm As New frmExport
            frm.Show()
            ' DoEvents lets the form's load handling finish before the list is read.
            Application.DoEvents()
            ' With no folder chosen yet, it looks in the save folder, where there are no charts.
            Assert.Equal(oHost.Folder, frm.txtLookIn.Text)
            Assert.Empty(Names(frm))
            frm.txtLookIn.Text = sCharts
            ' Raises KeyDown with Enter on the folder box, as a user pressing Enter would, so the
            ' form lists the typed folder.
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.txtLookIn, {New KeyEventArgs(Keys.Enter)})
            Assert.Equal({"Alpha.mlj", "Bravo.mlj"}, Names(frm))
            ' Ticking subfolders re-lists at once, adding Charlie from Sub.
            frm.chkSubDir.Checked = True
            Assert.Equal({"Alpha.mlj", "Bravo.mlj", "Charlie.mlj"}, Names(frm))
            frm.Close()

            ' The profile is read again from the registry, as the next session reads it.
            WorkingProfile.ProfileName = WorkingProfile.ProfileName
            frm = New frmExport
            frm.Show()
            Application.DoEvents()
            ' Both choices made in the first form come back from the reloaded profile.
            Assert.Equal(sCharts, frm.txtLookIn.Text)
            Assert.True(frm.chkSubDir.Checked)
            Assert.Equal({"Alpha.mlj", "Bravo.mlj", "Charlie.mlj"}, Names(frm))
            frm.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The dates are chosen so that their text ("12/01/2025 ..." before "01/15/2026 ...") does not
    ''' sort as the dates do.
    ''' </summary>
    <Fact>
    Public Sub ColumnClicksSortByDateAndByName()
        Using oHost As New TestHost
            oHost.SetRunProfile()
            sMilesVersion = ".mlj"
            oHost.SetProfile("fldLookIn", MakeCharts(oHost))
            oHost.SetProfile("chkSubDir", "True")
            Dim frm As New frmExport
            frm.Show()
            Application.DoEvents()
            ' The first click on the modified column sorts oldest first by the files' dates rather
            ' than by the date text; the second click reverses that order.
            ClickColumn(frm, frm.colModified.Index)
            Assert.Equal({"Bravo.mlj", "Alpha.mlj", "Charlie.mlj"}, Names(frm))
            ClickColumn(frm, frm.colModified.Index)
            Assert.Equal({"Charlie.mlj", "Alpha.mlj", "Bravo.mlj"}, Names(frm))
            ' A click on the name column sorts by name, ascending, again.
            ClickColumn(frm, frm.colName.Index)
            Assert.Equal({"Alpha.mlj", "Bravo.mlj", "Charlie.mlj"}, Names(frm))
            frm.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Alpha and Bravo in a Charts folder, Charlie in its subfolder Sub, each a chart with its name
    ''' in a cell; modified Bravo 12/1/2025, Alpha 1/15/2026, Charlie 6/1/2026.
    ''' </summary>
    Private Shared Function MakeCharts(ByVal oHost As TestHost) As String
        Dim sCharts = Path.Combine(oHost.Folder, "Charts")
        Directory.CreateDirectory(Path.Combine(sCharts, "Sub"))
        For Each sChart In {"Alpha.mlj", "Bravo.mlj", Path.Combine("Sub", "Charlie.mlj")}
            ' A late-bound Milestones object; each chart is built from the CriticalPath template
            ' and saved under its own name.
            Dim c = CreateObject("Milestones")
            c.Template(Path.Combine(oHost.Templates, "CriticalPath.MTP"))
            ' Puts the chart's name, without its extension, in a cell.
            c.PutCell(1, 6, Path.GetFileNameWithoutExtension(sChart))
            c.Save(Path.Combine(sCharts, sChart))
        Next
        ' The write times are set only after every save, because saving a file would reset its
        ' time.
        File.SetLastWriteTime(Path.Combine(sCharts, "Bravo.mlj"), New Date(2025, 12, 1))
        File.SetLastWriteTime(Path.Combine(sCharts, "Alpha.mlj"), New Date(2026, 1, 15))
        File.SetLastWriteTime(Path.Combine(sCharts, "Sub", "Charlie.mlj"), New Date(2026, 6, 1))
        Return sCharts
    End Function

    Private Shared Function Names(ByVal frm As frmExport) As String()
        ' Names are returned in the order the list view shows them, so that sorting can be
        ' checked.
        Return frm.lvFiles.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    Private Shared Sub ClickColumn(ByVal frm As frmExport, ByVal iColumn As Integer)
        ' Calls the protected OnColumnClick through reflection, which raises ColumnClick as a
        ' header click would.
        GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.lvFiles, {New ColumnClickEventArgs(iColumn)})
    End Sub

End Class
