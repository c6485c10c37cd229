' Reads up to two fingerprint templates for one user from an AV device, converts each into a
' bioInfo_Wellness record and saves it, returning how many records were saved. nFP chooses the
' fingers: 1 asks for device slot 0 (stored as bioIndex 1), 2 for slot 1 (bioIndex 2), 3 for both
' in that order, and any other value saves nothing and returns 0. Any exception is only written to
' the console, and the count saved before it is returned.
Imports CModule
Imports CModule.Devices
Imports velriDex.mdlClass
Imports velriDex.tscore

Module AV_DLL

    Public Function AVOld_GetBiometricData(idUser As Integer, idBio As Integer, nFP As Integer, device As IA_Device) As Integer
        'Crea un nuovo oggeto bioInfo compatibile con il database
        Dim AV As IAVInterop = CType(device, AVOld_Device).AV
        Dim res As Integer = 0
        Try
            ' Or does not short-circuit, but both operands are plain comparisons, so this behaves
            ' like OrElse.
            If (nFP = 1 Or nFP = 3) Then
                'richiesta FP pollice
                Dim bioInfoFromAV As New bioInfo_Wellness()
                bioInfoFromAV.idBio = idBio
                bioInfoFromAV.idUser = idUser
                bioInfoFromAV.bioType = bioType.Fingerprint
                bioInfoFromAV.bioIndex = 1
                Dim nFP_AV As Integer = 0
                Dim length As Integer = 0
                Dim bFP() As Byte = Nothing

                ' Device slot 0 is read. CInt(device.Serial) throws on a non-numeric serial, which
                ' lands in the Catch and returns 0.
                If (AV_CommonMethods.GetBiometricData(AV, bioInfoFromAV.idUser, 0, nFP_AV, length, bFP, CInt(device.Serial))) Then

                    Dim bs As bioInfo = bioInfoFromAV
                    ' The conversion fills the record through its base type, and the result is
                    ' cast back before saving.
                    AV_CommonMethods.AV_FP_to_TS_FP(bFP, bs)
                    bioInfoFromAV = CType(bs, bioInfo_Wellness)
                    If (bioInfoFromAV.Save()) Then
                        res += 1
                    End If
                End If
            End If
            If (nFP = 2 Or nFP = 3) Then
                'richiesta FP indice
                ' A row the thumb has just inserted takes the index too.
                If idBio = 0 AndAlso res > 0 Then idBio = CInt(LeggiQueryScalar($"SELECT MAX(ID) FROM UtentiFP WHERE idUser = {idUser}"))
                Dim bioInfoFromAV As New bioInfo_Wellness()
                bioInfoFromAV.idBio = idBio
                bioInfoFromAV.idUser = idUser
                bioInfoFromAV.bioType = bioType.Fingerprint
                bioInfoFromAV.bioIndex = 2
                Dim nFP_AV As Integer = 0
                Dim length As Integer = 0
                Dim bFP() As Byte = Nothing
                ' Slot 1 is read here. A failed read or save leaves res unchanged, so nFP = 3 can
                ' return 1.
                If (AV_CommonMethods.GetBiometricData(AV, bioInfoFromAV.idUser, 1, nFP_AV, length, bFP, CInt(device.Serial))) Then

                    Dim bs As bioInfo = bioInfoFromAV
                    AV_CommonMethods.AV_FP_to_TS_FP(bFP, bs)
                    bioInfoFromAV = CType(bs, bioInfo_Wellness)
                    If (bioInfoFromAV.Save()) Then
                        res += 1
                    End If
                End If
            End If

        Catch ex As Exception
            ' The exception stops any finger not yet processed.
            Console.WriteLine("EX AV_GetBiometricData: " + ex.Message)
        End Try

        ' Example: nFP = 3 with both reads and saves succeeding returns 2.
        Return res
    End Function

End Module
