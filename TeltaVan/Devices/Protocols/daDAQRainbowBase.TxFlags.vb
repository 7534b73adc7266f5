' Works out which transmit commands a device may be sent in its current state and returns them as
' two integer bitmasks. GetTxFlags reads the status, status step, procedure status, probe position
' and level setting from the data-comm object. It picks candidate bits for that state and passes
' each one through SetTxFlagAvailable, which keeps a bit only when IsTxCmdAvailable accepts it for
' the given mask index. Index 1 candidates build outFlag(0) and index 2 candidates build
' outFlag(1). Both methods are Overridable, so a subclass can change the candidate set, the
' per-bit filter, or both.
Imports TeltaVan.Interfaces

Namespace Devices.Protocols
    Partial Public MustInherit Class daDAQRainbowBase
        Implements daStdProtocolInterface

#Region " GetTxFlags "

        ''' <summary>
        ''' Returns a two-element array: element 0 holds bits offered with index 1 and element 1
        ''' holds bits offered with index 2. A bit is set only if the current state branch offers it
        ''' and IsTxCmdAvailable accepts it. A state with no matching Case leaves only the SET/GET
        ''' bit that is tested before the Select. For example, if only that bit (2097152) and
        ''' STANDBY's GET (2) and ON (4) pass, element 0 is 2097158 and element 1 is 0.
        ''' </summary>
        Public Overridable Function GetTxFlags(ByVal pTxData As daStdDataCommInterface) As Integer() Implements daStdProtocolInterface.GetTxFlags

            ' Dim outFlag(1) declares upper bound 1, so the array has exactly two elements, one
            ' for each flag index.
            Dim outFlag(1) As Integer
            Dim mModello As String = pTxData.GetParameter("DEVICEMODEL", False)
            Dim DeviceStatus As String = pTxData.GetParameter("DEVICESTATUS", False)
            Dim DeviceStatusStep As String = pTxData.GetParameter("DEVICESTATUSSTEP", False)
            Dim Procedure As String = pTxData.GetParameter("PROCEDURE", False)
            Dim PROCEDURESTATUS As String = pTxData.GetParameter("PROCEDURESTATUS", False)
            Dim PROBEPOSITION As String = pTxData.GetParameter("PROBEPOSITION", False)
            ' LevelOn stays an Object because it is only tested for Nothing and then converted
            ' with CBool further down; a value CBool cannot convert would throw there.
            Dim LevelOn As Object = pTxData.GetParameter("LEVELON", False)
            Dim VERSION As Short = pTxData.GetParameter("VERSION", False)
            Dim REVISION As Short = pTxData.GetParameter("REVISION", False)

            ' Both masks must start at zero because SetTxFlagAvailable adds to them with +=, not
            ' Or.
            outFlag(0) = 0
            outFlag(1) = 0

            ' SET/GET
            If IsTxCmdAvailable("", 1, 2097152, pTxData) = True Then SetTxFlagAvailable(outFlag(0), 1, 2097152, pTxData)

            ' Before this point, bit 2097152 has already been offered for mask 0 whatever the
            ' status. Matching is exact string comparison, so a status in another case or
            ' spelling, or a missing one, falls through with no further bits.
            Select Case DeviceStatus
                Case "OFF"
                    ' GET
                    SetTxFlagAvailable(outFlag(0), 1, 1, pTxData)
                ' STANDBY offers the widest mask-0 set and every bit from 2 up to 134217728 (bits
                ' 1 to 27) in mask 1. Their sum is 268435454, which still fits in an Integer.
                Case "STANDBY"
                    ' GET
                    SetTxFlagAvailable(outFlag(0), 1, 2, pTxData)
                    ' ON
                    SetTxFlagAvailable(outFlag(0), 1, 4, pTxData)
                    ' PAUSE
                    SetTxFlagAvailable(outFlag(0), 1, 8, pTxData)
                    ' UNPAUSE
                    SetTxFlagAvailable(outFlag(0), 1, 16, pTxData)
                    ' SETPROGRAM(PROG)
                    SetTxFlagAvailable(outFlag(0), 1, 32, pTxData)
                    ' SETPROGRAM(RUN)
                    SetTxFlagAvailable(outFlag(0), 1, 64, pTxData)
                    ' SETPROGRAM(RECIPE)
                    SetTxFlagAvailable(outFlag(0), 1, 128, pTxData)
                    ' SETPROGRAM(POWERFAIL)     Recupero da mancanza di corrbe
                    SetTxFlagAvailable(outFlag(0), 1, 262144, pTxData)
                    ' SETPROGRAM(REJECTED)
                    SetTxFlagAvailable(outFlag(0), 1, 4194304, pTxData)

                    ' SET
                    SetTxFlagAvailable(outFlag(1), 2, 2, pTxData)
                    ' The mask-1 runs in STANDBY, DEFROST and RUNNING are the same list. Keep them
                    ' in step when a bit is added to one.
                    SetTxFlagAvailable(outFlag(1), 2, 4, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 8, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 16, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 32, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 64, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 128, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 256, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 512, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 1024, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 2048, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 4096, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 8192, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 16384, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 32768, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 65536, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 131072, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 262144, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 524288, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 1048576, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 2097152, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 4194304, pTxData)
                    ' 16777216 is listed before 8388608 here and in the other runs. Order does not
                    ' affect the result because each bit is tested and added independently.
                    SetTxFlagAvailable(outFlag(1), 2, 16777216, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 8388608, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 33554432, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 67108864, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 134217728, pTxData)

                ' DEFROST offers the same mask-0 bits as RUNNING's fixed part, except 128 and
                ' 262144, plus the full mask-1 run from STANDBY.
                Case "DEFROST"
                    ' GET
                    SetTxFlagAvailable(outFlag(0), 1, 2, pTxData)
                    ' PAUSE
                    SetTxFlagAvailable(outFlag(0), 1, 8, pTxData)
                    ' UNPAUSE
                    SetTxFlagAvailable(outFlag(0), 1, 16, pTxData)
                    ' SETPROGRAM(PROG)
                    SetTxFlagAvailable(outFlag(0), 1, 32, pTxData)
                    ' SETPROGRAM(RUN)
                    SetTxFlagAvailable(outFlag(0), 1, 64, pTxData)

                    ' SET
                    SetTxFlagAvailable(outFlag(1), 2, 2, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 4, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 8, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 16, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 32, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 64, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 128, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 256, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 512, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 1024, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 2048, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 4096, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 8192, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 16384, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 32768, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 65536, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 131072, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 262144, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 524288, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 1048576, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 2097152, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 4194304, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 16777216, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 8388608, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 33554432, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 67108864, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 134217728, pTxData)


                ' RUNNING combines a fixed set of bits with extra mask-0 bits that depend on the
                ' probe position. Those extra bits are offered only while the level setting is
                ' off.
                Case "RUNNING"
                    ' GET
                    SetTxFlagAvailable(outFlag(0), 1, 2, pTxData)
                    ' PAUSE
                    SetTxFlagAvailable(outFlag(0), 1, 8, pTxData)
                    ' UNPAUSE
                    SetTxFlagAvailable(outFlag(0), 1, 16, pTxData)
                    ' SETPROGRAM(PROG)
                    SetTxFlagAvailable(outFlag(0), 1, 32, pTxData)
                    ' SETPROGRAM(RUN)
                    SetTxFlagAvailable(outFlag(0), 1, 64, pTxData)
                    ' 128 and 262144 carry no label here; they are the bits labelled
                    ' SETPROGRAM(RECIPE) and SETPROGRAM(POWERFAIL) in STANDBY.
                    SetTxFlagAvailable(outFlag(0), 1, 128, pTxData)
                    SetTxFlagAvailable(outFlag(0), 1, 262144, pTxData)

                    ' SET
                    SetTxFlagAvailable(outFlag(1), 2, 2, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 4, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 8, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 16, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 32, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 64, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 128, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 256, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 512, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 1024, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 2048, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 4096, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 8192, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 16384, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 32768, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 65536, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 131072, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 262144, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 524288, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 1048576, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 2097152, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 4194304, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 16777216, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 8388608, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 33554432, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 67108864, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 134217728, pTxData)

                    ' The probe-position bits are skipped only when LevelOn is present and
                    ' converts to True. Nothing, or a value converting to False, lets them
                    ' through.
                    If Not (LevelOn IsNot Nothing AndAlso CBool(LevelOn)) Then
                        ' Any position other than the three listed adds nothing beyond RUNNING's
                        ' fixed bits.
                        Select Case PROBEPOSITION
                            Case "PAUSE"
                                ' SET
                                SetTxFlagAvailable(outFlag(0), 1, 256, pTxData)
                                SetTxFlagAvailable(outFlag(0), 1, 512, pTxData)
                                SetTxFlagAvailable(outFlag(0), 1, 4194304, pTxData)
                                ' Value 1 in mask 1 is offered only here. The general mask-1 runs
                                ' start at 2, so bit 0 of outFlag(1) can be set only in RUNNING
                                ' with the probe at PAUSE.
                                SetTxFlagAvailable(outFlag(1), 2, 1, pTxData)

                            Case "CLEANING"
                                ' SET
                                SetTxFlagAvailable(outFlag(0), 1, 256, pTxData)

                            ' MEASURE1 and MEASURE2 share one set of measuring bits; 16777216 and
                            ' 8388608 here belong to mask 0, unlike the same values in the mask-1
                            ' runs above.
                            Case "MEASURE1", "MEASURE2"
                                ' SET
                                SetTxFlagAvailable(outFlag(0), 1, 1024, pTxData)
                                SetTxFlagAvailable(outFlag(0), 1, 2048, pTxData)
                                SetTxFlagAvailable(outFlag(0), 1, 4096, pTxData)
                                SetTxFlagAvailable(outFlag(0), 1, 16777216, pTxData)
                                SetTxFlagAvailable(outFlag(0), 1, 8192, pTxData)
                                SetTxFlagAvailable(outFlag(0), 1, 16384, pTxData)
                                SetTxFlagAvailable(outFlag(0), 1, 524288, pTxData)
                                SetTxFlagAvailable(outFlag(0), 1, 1048576, pTxData)
                                SetTxFlagAvailable(outFlag(0), 1, 8388608, pTxData)

                        End Select
                    End If

                ' WORKING offers a small fixed set of bits: GET, UNPAUSE and 262144 in mask 0, and
                ' five mask-1 bits. Bit 32768 and the program bits in mask 0 then depend on the
                ' status step and the procedure status.
                Case "WORKING"
                    ' GET
                    SetTxFlagAvailable(outFlag(0), 1, 2, pTxData)
                    ' UNPAUSE
                    SetTxFlagAvailable(outFlag(0), 1, 16, pTxData)
                    SetTxFlagAvailable(outFlag(0), 1, 262144, pTxData)

                    ' SET
                    SetTxFlagAvailable(outFlag(1), 2, 2, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 4, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 16, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 32, pTxData)
                    SetTxFlagAvailable(outFlag(1), 2, 134217728, pTxData)

                    ' The status step is checked before the procedure status, so an FCO step
                    ' decides the outcome even when a procedure status is also present.
                    Select Case DeviceStatusStep
                        Case "FCORUNNING", "FCOWAITING"
                            ' SET
                            SetTxFlagAvailable(outFlag(0), 1, 32768, pTxData)

                        ' CALRUNNING is matched on purpose with an empty body, so a calibration
                        ' step adds nothing and keeps the procedure-status checks in Case Else
                        ' from running.
                        Case "CALRUNNING"

                        ' Only when the step is neither FCO nor CALRUNNING does the procedure
                        ' status decide.
                        Case Else
                            ' Every started, stable or dosing procedure status gets bit 32768, as
                            ' does the bare STARTED. Any status not listed, such as the CONFIRM
                            ' ones, adds nothing in WORKING.
                            Select Case PROCEDURESTATUS
                                Case "STARTEDDIT", "STABLEDIT", "MCLDIT", "DOSDIT", _
                                     "STARTEDMCL", "STABLEMCL", "MCLMCL", "DOSMCL", _
                                     "STARTEDMCO", "STABLEMCO", "MCOMCO", "DOSMCO", _
                                     "STARTEDIST", "STABLEIST", "MCOIST", "DOSIST", "UPIST", "WAITIST", "DOWNIST", _
                                     "STARTEDMCC", "STABLEMCC", "MCOMCC", "DOSMCC", _
                                     "STARTEDFST", "STABLEFST", "MCOFST", "DOSFST", _
                                     "STARTEDSAT", "STABLESAT", "MCOSAT", "DOSSAT", _
                                     "STARTED"

                                    ' SET
                                    SetTxFlagAvailable(outFlag(0), 1, 32768, pTxData)

                                ' An out-of-range procedure also gets the program bits 32 and 64
                                ' alongside 32768. These cases share no value with the list above,
                                ' so no bit is offered twice.
                                Case "OUTOFRANGEMCO", "OUTOFRANGEDIT", "OUTOFRANGEMCL", "OUTOFRANGEIST", "OUTOFRANGEFST"
                                    ' SET
                                    SetTxFlagAvailable(outFlag(0), 1, 32, pTxData)
                                    SetTxFlagAvailable(outFlag(0), 1, 64, pTxData)
                                    SetTxFlagAvailable(outFlag(0), 1, 32768, pTxData)
                            End Select
                    End Select

                ' WAITING keeps the pause and program bits of STANDBY but offers only 134217728 in
                ' mask 1. Its extra mask-0 bits come from the step or from a CONFIRM procedure
                ' status.
                Case "WAITING"
                    ' GET
                    SetTxFlagAvailable(outFlag(0), 1, 2, pTxData)
                    ' PAUSE
                    SetTxFlagAvailable(outFlag(0), 1, 8, pTxData)
                    ' UNPAUSE
                    SetTxFlagAvailable(outFlag(0), 1, 16, pTxData)
                    ' SETPROGRAM(PROG)
                    SetTxFlagAvailable(outFlag(0), 1, 32, pTxData)
                    ' SETPROGRAM(RUN)
                    SetTxFlagAvailable(outFlag(0), 1, 64, pTxData)
                    ' SETPROGRAM(POWERFAILED)     Recupero da mancanza di corrbe
                    SetTxFlagAvailable(outFlag(0), 1, 262144, pTxData)

                    ' SET
                    SetTxFlagAvailable(outFlag(1), 2, 134217728, pTxData)

                    ' An FCOWAITING step offers 65536 and 131072 and skips the procedure-status
                    ' checks. Any other step falls to the CONFIRM checks.
                    Select Case DeviceStatusStep
                        Case "FCOWAITING"
                            ' SET
                            SetTxFlagAvailable(outFlag(0), 1, 65536, pTxData)
                            SetTxFlagAvailable(outFlag(0), 1, 131072, pTxData)

                        Case Else
                            ' Each CONFIRM status offers the same pair, 32768 and 65536. Any
                            ' status not listed adds nothing in WAITING.
                            Select Case PROCEDURESTATUS
                                Case "MCOCONFIRM"
                                    ' SET
                                    SetTxFlagAvailable(outFlag(0), 1, 32768, pTxData)
                                    SetTxFlagAvailable(outFlag(0), 1, 65536, pTxData)

                                Case "ISTCONFIRM"
                                    ' SET
                                    SetTxFlagAvailable(outFlag(0), 1, 32768, pTxData)
                                    SetTxFlagAvailable(outFlag(0), 1, 65536, pTxData)

                                Case "MCCCONFIRM"
                                    ' SET
                                    SetTxFlagAvailable(outFlag(0), 1, 32768, pTxData)
                                    SetTxFlagAvailable(outFlag(0), 1, 65536, pTxData)

                                Case "FSTCONFIRM"
                                    ' SET
                                    SetTxFlagAvailable(outFlag(0), 1, 32768, pTxData)
                                    SetTxFlagAvailable(outFlag(0), 1, 65536, pTxData)

                                Case "MCLCONFIRM"
                                    ' SET
                                    SetTxFlagAvailable(outFlag(0), 1, 32768, pTxData)
                                    SetTxFlagAvailable(outFlag(0), 1, 65536, pTxData)

                                Case "DITCONFIRM"
                                    ' SET
                                    SetTxFlagAvailable(outFlag(0), 1, 32768, pTxData)
                                    SetTxFlagAvailable(outFlag(0), 1, 65536, pTxData)

                                Case "SATCONFIRM"
                                    ' SET
                                    SetTxFlagAvailable(outFlag(0), 1, 32768, pTxData)
                                    SetTxFlagAvailable(outFlag(0), 1, 65536, pTxData)
                            End Select
                    End Select
            End Select

            ' The array is new on each call, so the caller owns it and later calls do not change
            ' it.
            Return outFlag

        End Function

        ''' <summary>
        ''' Adds pTxFlag to poutFlags only when IsTxCmdAvailable accepts that bit for pFlagsIndex;
        ''' the first argument is always an empty string. Because the bit is added with +=, a caller
        ''' must offer each bit at most once per mask. A repeat would carry into a higher bit:
        ''' offering 32768 twice gives 65536. Callers pass index 1 with outFlag(0) and index 2 with
        ''' outFlag(1), and that pairing must be kept when new bits are added.
        ''' </summary>
        Public Overridable Sub SetTxFlagAvailable(ByRef poutFlags As Integer, _
                                                  ByVal pFlagsIndex As Short, _
                                                  ByVal pTxFlag As Integer, _
                                                  ByVal pTxData As daStdDataCommInterface) Implements daStdProtocolInterface.SetTxFlagAvailable
            ' Verifica la disponibilit… del COMANDO in Tx
            If IsTxCmdAvailable("", _
                                 pFlagsIndex, _
                                pTxFlag, _
                                pTxData) = True Then

                ' passa il COMAMDO in Tx con il flag relativo
                poutFlags += pTxFlag
            End If
        End Sub

#End Region

    End Class
End Namespace
