Imports ZenraRa

Public Class EntryTests
    ''' <summary>
    ''' Joins size, threads, length and callout so each state is one string to compare.
    ''' </summary>
    Private Shared Function Values(f As UIForm) As String
        Return String.Join(" ", f.cboBParamNSize.Text, f.cboBParamThreads.Text, f.cboBParamLength.Text, f.cboBCallout.Text)
    End Function

    <Fact>
    Public Sub PresetsMoreAndTheCalloutSetSizeAndThreads()
        Dim seen As New List(Of String)
        Host.NewScene()
        Call New Driver().Then_(Sub(f)
                                    ' Menu item 8 gives #10-24 UNC; choosing callout 1 then
                                    ' changes the threads to 32.
                                    f.PopupMenu.MenuItems(8).PerformClick()
                                    seen.Add(Values(f))
                                    f.cboBCallout.SelectedIndex = 1
                                    seen.Add(Values(f))
                                    ' Menu item 11 opens the thread designations list, and the
                                    ' OnDesignations step picks 1/2-13 UNC there. Driver holds the
                                    ' queued step after this while that list is open, so the last
                                    ' Values call sees its choice.
                                    f.PopupMenu.MenuItems(11).PerformClick()
                                End Sub).OnDesignations(Sub(t)
                                                           t.lstDesignations.SetSelected(t.lstDesignations.FindStringExact("1/2-13 UNC"), True)
                                                           t.cmdOK.PerformClick()
                                                       End Sub).Then_(Sub(f)
                                                                          seen.Add(Values(f))
                                                                          Driver.Cancel(f)
                                                                      End Sub).Run(Sub() Host.Drop(Host.DropOnFace(1, 1, 0)))
        ' The length stays 4.000 through every change.
        Assert.Equal({"0.190 24.000 4.000 #10-24 UNC", "0.190 32.000 4.000 #10-32 UNF", "0.500 13.000 4.000 1/2-13 UNC"}, seen)
    End Sub

    <Fact>
    Public Sub ExpressionsUseOtherFieldsAndFollowThemAndTypedValuesJoinTheList()
        Dim seen As New List(Of Object)
        Host.NewScene()
        Call New Driver().Then_(Sub(f)
                                    Driver.Type(f.cboBParamNSize, "0.5")
                                    Driver.Type(f.cboBParamLength, "2*n+0.25")
                                    ' With n = 0.5, 2*n+0.25 gives 1.25; after n becomes 0.75 the
                                    ' length follows it to 1.75.
                                    seen.Add(f.GetFieldValue(UIHelper.FIELD_BOLT_LENGTH))
                                    Driver.Type(f.cboBParamNSize, "0.75")
                                    seen.Add(f.GetFieldValue(UIHelper.FIELD_BOLT_LENGTH))
                                    Driver.Type(f.cboBParamLength, "3.8")
                                    ' A typed value is added to the length list as the Double 3.8.
                                    seen.Add(f.cboBParamLength.Items.Contains(3.8))
                                End Sub).Then_(AddressOf Driver.OK).Run(Sub() Host.Drop(Host.DropOnFace(1, 1, 0)))
        Assert.Equal(New Object() {1.25, 1.75, True}, seen)
        Assert.Equal(3.8, Scenes.Data(Scenes.Created(), 7))
    End Sub

    <Fact>
    Public Sub BadEntriesAreRefusedWithTheirMessage()
        Dim d As New Driver
        Host.NewScene()
        ' Twelve entries give seven messages. "abc" cannot be evaluated, and 0.125 and -(2) both
        ' fail the length check. A thread length of 5 is over the length 3, and -1 is not
        ' positive. "b*4" names a disabled field. Size l/8 is accepted, but then length n*8
        ' depends on the size, which depends on the length, so it is circular. Each "3" and "1" is
        ' accepted, leaving no message.
        d.Then_(Sub(f)
                    Driver.Type(f.cboBParamLength, "abc")
                    Driver.Type(f.cboBParamLength, "0.125")
                    Driver.Type(f.cboBParamLength, "-(2)")
                    Driver.Type(f.cboBParamLength, "3")
                    Driver.Type(f.txtBOverrideThreadLength, "5")
                    Driver.Type(f.txtBOverrideThreadLength, "-1")
                    Driver.Type(f.txtBOverrideThreadLength, "1")
                    Driver.Type(f.cboBParamLength, "b*4")
                    Driver.Type(f.cboBParamLength, "3")
                    Driver.Type(f.cboBParamNSize, "l/8")
                    Driver.Type(f.cboBParamLength, "n*8")
                    Driver.Type(f.cboBParamLength, "3")
                End Sub).Then_(AddressOf Driver.Cancel).Run(Sub() Host.Drop(Host.DropOnFace(1, 1, 0)))
        ' Looks the expected texts up by name from the add-in's resources.
        Dim r = Global.ZenraRa.My.Resources.ResourceManager
        Assert.Equal({"Unable to evaluate ""abc"": ""abc"" is neither a number nor a field name.",
                      r.GetString("IDS_MB_VALIDATION_LENGTH_1") & vbLf & r.GetString("IDS_MB_VALIDATION_LENGTH_2"),
                      r.GetString("IDS_MB_VALIDATION_LENGTH_1") & vbLf & r.GetString("IDS_MB_VALIDATION_LENGTH_2"),
                      r.GetString("IDS_MB_VALIDATION_THREAD_LENGTH_SIZE"),
                      r.GetString("IDS_MB_VALIDATION_POSITIVE_NUM_1") & vbLf & r.GetString("IDS_MB_VALIDATION_POSITIVE_NUM_2"),
                      r.GetString("IDS_MB_VALIDATION_DISABLED_FIELD"),
                      r.GetString("IDS_MB_VALIDATION_CIRC_DEPENDENCY")}, d.Messages.Select(Function(m) m.Replace(vbCr, "")))
    End Sub
End Class
