''' <summary>
''' Checks a serial number and shows a message for each rule it fails, returning False if either
''' rule fails; both rules run, so two messages can appear.
''' </summary>
Module basSrialChk
    Public Function funChkSrial(ByVal sno As String)
        funChkSrial = True
        'ｼﾘｱﾙNo存在ﾁｪｯｸ
        If Len(sno) < 12 Then
            MsgBox("ｼﾘｱﾙﾅﾝﾊﾞｰは12桁です", MsgBoxStyle.OkOnly, "ｼﾘｱﾙﾅﾝﾊﾞｰｴﾗｰ")
            funChkSrial = False
        End If

        If NetMode = 0 Then
            If Mid(sno, 1, 5) <> "PPPPS" And Mid(sno, 1, 5) <> gPassName Then
                MsgBox("ｼﾘｱﾙﾅﾝﾊﾞｰｴﾗｰ", MsgBoxStyle.OkOnly, "ｴﾗｰ")
                funChkSrial = False
            End If
        End If
    End Function

End Module
