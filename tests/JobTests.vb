' One short test a job of shared/JOBS.md, behind the licence check: a drawing open in the
' AutoCAD stand-in, TelreNiaLoad as AutoCAD runs it, the panel driven as a user does.
Public Class JobTests

    <Fact>
    Public Sub Job01_LoadIsRefusedWithTheLicenceMessage()
        OnUi(Sub()
                 Dim ex As Exception = Nothing
                 Dim texts = Dialogs(Sub() ex = Record.Exception(Sub() Call New AppLoad.ExtensionApp().Initialize()))
                 Assert.Equal("Fehler bei Registrierung der TORTERIOGpsImage-Lizenz", ex.Message)
                 Assert.StartsWith("Fehler bei Registrierung der TORTERIOGpsImage-Lizenz" & vbNewLine & "Bitte kontaktieren", Assert.Single(texts))
             End Sub)
    End Sub

    <Fact>
    Public Sub Job06_InsertAttachesTheCloudOnItsLayerAndCropsIt()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim pc = InsertCloud(p, CloudFile("10.4 20 0", "250.7 60 12", "30 40 5"))
                 Assert.Equal(Hex(pc.Handle.Value), p.TXT_PointCloudID.Text)
                 Assert.Equal("10.4", p.TXT_PCcrop_Xmin.Text)
                 Assert.Equal(3, pc.CroppingBoundaries.Count)
             End Sub)
    End Sub
End Class
