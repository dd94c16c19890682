''' <summary>
''' EndPanel's registration when the database refuses a row, and the load's result.
''' </summary>
Public Class RegistrationTests

    <Fact>
    Public Sub A_failure_part_way_rolls_everything_back_and_is_reported()
        Dim folder As String = NewAppFolder()
        ' Setting the auto number to 7 makes the rollback visible: after the failure it must still
        ' read 7.
        Query(folder, "UPDATE 共通定義マスタ SET 沿線オートNo = 7")
        Dim info As New UserInformation With {.configDataType = DataType.Transport}
        Dim config As New ConfigPanel With {.UserInfo = info}
        config.CurrentPanelAction()
        ' two lines under one number: the second insert fails
        info.railList = New List(Of RailInfo) From {
            New RailInfo With {.RailNumber = 0, .RailName = "JR山手線"},
            New RailInfo With {.RailNumber = 0, .RailName = "JR中央線"}}
        info.stationList = New List(Of StationInfo)
        info.zipCodeList = New List(Of ZipCodeInfo)

        Dim panel As New EndPanel With {.UserInfo = info}
        Using host As New Form
            host.Controls.Add(panel)
            ' Showing the host is what sets EndPanel registering here; the pump waits until its
            ' progress bar is hidden. The host is a plain Form, so EndPanel's button settings go
            ' nowhere.
            Dim shown As List(Of String) = WithMessageBoxes(DialogResult.OK,
                Sub()
                    host.Show()
                    PumpUntil(Function() Not panel.ProgressBar1.Visible)
                End Sub)
            Assert.Equal({"エラー:データベースの登録に失敗しました。"}, shown)
            Assert.DoesNotContain("登録が完了しました", panel.lblMessage.Text)
        End Using
        ' The result "0|7" means no rail row and an unchanged auto number: the first, successful
        ' insert was undone along with the failed second.
        Assert.Equal("0|7", Query(folder, "SELECT (SELECT COUNT(*) FROM 沿線マスタ), 沿線オートNo FROM 共通定義マスタ"))
    End Sub

    <Fact>
    Public Sub A_successful_load_returns_True()
        NewAppFolder()
        Using db As New DBwelmeRa
            ' Both AddInitData overloads report True even when every list is empty.
            Assert.True(db.AddInitData(New List(Of RailInfo), New List(Of StationInfo), New List(Of ZipCodeInfo)))
            Assert.True(db.AddInitData(New List(Of ZipCodeInfo) From {New ZipCodeInfo With {.ZipCode = "1000001", .Address = "千代田区千代田"}}))
            db.DBClose()
        End Using
    End Sub

End Class
