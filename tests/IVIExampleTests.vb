''' <summary>The form as the program opens it, driven through its own controls.</summary>
Public Class IVIExampleTests
    ''' <summary>
    ''' Reads List1's items as strings, searching only the form's direct controls, so the lookup
    ''' throws if List1 sits inside a container.
    ''' </summary>
    Private Shared Function Items(ByVal Form As IVIExample) As String()
        Return CType(Form.Controls.Find("List1", False)(0), ListBox).Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub StartListsTheInstructions()
        Using Form As New IVIExample
            Form.Show()
            Assert.Equal({"Enter/select instrument address, if needed;",
                          "then click on ""Get Readings"" to trigger instrument.",
                          "Measurements will take some time."}, Items(Form))
        End Using
    End Sub

    <Fact>
    Public Sub GetReadingsListsTwoScansOfTheFortyChannels()
        Using Form As New IVIExample
            Form.Show()
            CType(Form.Controls.Find("GetReadings", False)(0), Button).PerformClick()
            Dim Listed() As String = Items(Form)
            ' Seven heading lines come before 80 readings, which is two sweeps of forty channels.
            Assert.Equal(7 + 80, Listed.Length)
            Assert.StartsWith("Start Date (yyyy,mm,dd): ", Listed(4))
            Assert.StartsWith("Start Time (hh:mm:ss): ", Listed(5))
            Assert.Equal("Rdng#" & vbTab & "Channel" & vbTab & "Value" & vbTab & vbTab & vbTab & "Time", Listed(6))
            For Row As Integer = 0 To 79
                Dim Fields() As String = Listed(7 + Row).Split(vbTab)
                ' Rows cycle through channels 1001 to 1040, for example row 45 gives 45 Mod 40 =
                ' 5, so channel 1006.
                Assert.Equal(CStr(1001 + Row Mod 40), Fields(1))
                ' The first twenty channels read temperature and the rest DC volts; the stub only
                ' appends these units when DataFormat.UnitEnable is set.
                Assert.EndsWith(If(Row Mod 40 < 20, " C", " VDC"), Fields(2))
            Next
        End Using
    End Sub
End Class
