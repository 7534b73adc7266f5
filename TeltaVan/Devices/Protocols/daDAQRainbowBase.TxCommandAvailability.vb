' Decides whether a transmit command or command flag can be sent to the connected device, judging
' by its model name, its firmware version and revision and, for some models, the ISERIESVER
' parameter. IsTxCmdAvailable takes one of two paths. When pTxFlag is positive, the flag group
' chosen by pFlagsIndex decides and the command name is ignored. Otherwise the command name
' decides. Both paths apply the same firmware thresholds to matching commands and flags.
' IsTxCmdEnabled hands its check to daDAQRainbowBaseConstants, and SendAgainOnError only changes
' pr_contatore, in one reply case.
Imports TeltaVan.Devices.Data

Namespace Devices.Protocols

    Partial Public MustInherit Class daDAQRainbowBase
        Implements Interfaces.daStdProtocolInterface

#Region " I_DAQProtocol "

        Public Overridable Function IsTxCmdAvailable( _
                                ByVal pTxCommand As String, _
                                ByVal pFlagsIndex As Short, _
                                ByVal pTxFlag As Integer, _
                                ByVal pTxData As Interfaces.daStdDataCommInterface _
                                ) As Boolean Implements Interfaces.daStdProtocolInterface.IsTxCmdAvailable

            Dim DeviceModel As String = pTxData.GetParameter("DEVICEMODEL", False)
            Dim ver, rev As Short

            ' VERSION and REVISION are converted to Short on assignment. Below they are joined as
            ' two-digit fields into one comparable firmware number.
            ver = pTxData.GetParameter("VERSION", False)
            rev = pTxData.GetParameter("REVISION", False)
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Prima di tutto velocizziao l'algoritmo controllando i flags root e scartando direttamente
            ' alcune soluzioni
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If pTxFlag > 0 Then
                ' Only groups 1 and 2 are examined. A positive flag with any other pFlagsIndex,
                ' including 0, matches nothing and reaches the Return False at the end of this
                ' branch.
                Select Case pFlagsIndex '0=MCHineType, 1=RnbCommand, 2=SubCommand

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    Case 1  ' rnbCommand
                        Select Case pTxFlag
                            ' INFO is available only on iLIFE, iDRY and iBATH, and STATUS only on
                            ' DRY and iDRY. Any other model falls out of the Select and gets
                            ' False.
                            Case &H200000  ' "INFO"
                                Select Case DeviceModel
                                    Case "iLIFE", "iDRY", "iBATH"
                                        Return True
                                End Select

                            Case &H400000  ' "STATUS"
                                Select Case DeviceModel
                                    Case "DRY", "iDRY"
                                        Return True
                                End Select

                            ' The firmware number is built from two-digit fields: version 2 with
                            ' revision 11 gives "02" & "11", which is 211. Below 211 only "Alfa
                            ' 2012 WIS" and "Life 2012" qualify; from 211 on, every model does.
                            Case &H80000, &H100000
                                Select Case CInt(Format(ver, "00") & Format(rev, "00"))
                                    Case Is < 211
                                        Select Case DeviceModel
                                            Case "Alfa 2012 WIS", "Life 2012"
                                                Return True
                                        End Select
                                    Case Else
                                        Return True
                                End Select

                            ' There are two independent thresholds: 437 for the Life models and
                            ' 571 for DRY and iDRY. For example, iDRY at version 5 revision 0
                            ' (500) passes neither and ends with False.
                            Case &H800000 ' "READANALYSIS"
                                Select Case CInt(Format(ver, "00") & Format(rev, "00"))
                                    Case Is >= 437
                                        Select Case DeviceModel
                                            Case "Life", "Life 2012", "iLIFE"
                                                Return True
                                        End Select
                                End Select
                                Select Case CInt(Format(ver, "00") & Format(rev, "00"))
                                    Case Is >= 571
                                        Select Case DeviceModel
                                            Case "DRY", "iDRY"
                                                Return True
                                        End Select
                                End Select

                            ' Group-1 flags not listed above are available on every model.
                            Case Else
                                Return True

                        End Select

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    Case 2  ' rnbSubCommand
                        Select Case pTxFlag
                            ' SETCUR follows the same below-211 rule as the &H80000 and &H100000
                            ' flags and the SET&SCA command.
                            Case &H4000000  ' SETCUR flag
                                Select Case CInt(Format(ver, "00") & Format(rev, "00"))
                                    Case Is < 211
                                        Select Case DeviceModel
                                            Case "Alfa 2012 WIS", "Life 2012"
                                                Return True
                                        End Select
                                    Case Else
                                        Return True
                                End Select

                            ' SETVLX needs firmware 430 or later. From there iDRY, "Alfa 2012 WIS"
                            ' and DRY are still refused, iLIFE and iBATH also need ISERIESVER of
                            ' at least 1.5.3, and any other model is allowed.
                            Case &H8000000 ' SETVLX flag
                                Select Case CInt(Format(ver, "00") & Format(rev, "00"))
                                    Case Is >= 430
                                        Select Case DeviceModel
                                            Case "iDRY", "Alfa 2012 WIS", "DRY"
                                                ' non fa niente... 
                                            Case "iLIFE", "iBATH"
                                                If daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "1.5.3") Then
                                                    Return True
                                                End If
                                            Case Else
                                                Return True
                                        End Select

                                End Select
                            ' Sub-command flags other than SETCUR and SETVLX are always available.
                            Case Else
                                Return True
                        End Select
                End Select
                ' Reached whenever a flag rule rejected the device or pFlagsIndex was not handled.
                Return False
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Command - no flags
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If pTxCommand > "" Then

                ' Select Case True runs only the first true case. An analysis command matched by
                ' prefix on a model other than iLIFE or iDRY therefore never reaches Case Else and
                ' returns False.
                Select Case True
                    Case pTxCommand.StartsWith("PRESETANALYSIS"), pTxCommand.StartsWith("STARTANALYSIS"), pTxCommand.StartsWith("READANALYSIS")
                        Select Case DeviceModel
                            Case "iLIFE", "iDRY"
                                Return True
                        End Select

                    Case Else
                        Select Case pTxCommand

                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                            Case "LOCKWD", "UNLOCK", "CLOSEW", "CHKWND",
                                "SETTIME",
                                "PADMCC", "PADMCL", "PADCEL",
                                "PAFLAG", "SYNCRO", "HISTRY",
                                "CERPDF", "CERTXT", "LIQPDF", "PRYPDF",
                                "UPGRSW", "TRANSFER", "UPGRADE"

                                ' Every command in the list above is limited to iLIFE, iDRY and
                                ' iBATH.
                                Select Case DeviceModel
                                    Case "iLIFE", "iDRY", "iBATH"
                                        Return True
                                End Select

                                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                            Case "PAIST1", "PAIST2"
                                Select Case DeviceModel
                                    Case "iLIFE", "iDRY"
                                        ' PAIST1 and PAIST2 exclude iBATH, and for iLIFE and iDRY
                                        ' they also require ISERIESVER of at least 1.8.2.
                                        If daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "1.8.2") Then ' versione libreria INFO - dati disponibili!
                                            Return True
                                        End If
                                End Select

                            Case "STRDEF"
                                Select Case DeviceModel
                                    Case "iDRY", "DRY"
                                        Return True
                                End Select

                            Case "SET&SCA"
                                ' SET&SCA uses the same below-211 rule as the SETCUR flag.
                                Select Case CInt(Format(ver, "00") & Format(rev, "00"))
                                    Case Is < 211
                                        Select Case DeviceModel
                                            Case "Alfa 2012 WIS", "Life 2012"
                                                Return True
                                        End Select
                                    Case Else
                                        Return True
                                End Select

                            Case "SET&VLX"
                                ' SET&VLX repeats the SETVLX flag rule exactly: threshold 430,
                                ' three excluded models, and ISERIESVER 1.5.3 for iLIFE and iBATH.
                                Select Case CInt(Format(ver, "00") & Format(rev, "00"))
                                    Case Is >= 430
                                        Select Case DeviceModel
                                            Case "iDRY", "Alfa 2012 WIS", "DRY"
                                                ' non fa niente... 
                                            Case "iLIFE", "iBATH"
                                                If daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "1.5.3") Then
                                                    Return True
                                                End If
                                            Case Else
                                                Return True
                                        End Select
                                End Select

                            Case "START&MCC", "START&FST"
                                ' START&MCC and START&FST share the below-211 rule.
                                Select Case CInt(Format(ver, "00") & Format(rev, "00"))
                                    Case Is < 211
                                        Select Case DeviceModel
                                            Case "Alfa 2012 WIS", "Life 2012"
                                                Return True
                                        End Select
                                    Case Else
                                        Return True
                                End Select

                            Case "START&IST"
                                ' START&IST uses the same two thresholds as the READANALYSIS flag:
                                ' 437 for the Life models and 571 for DRY and iDRY.
                                Select Case CInt(Format(ver, "00") & Format(rev, "00"))
                                    Case Is >= 437
                                        Select Case DeviceModel
                                            Case "Life", "Life 2012", "iLIFE"
                                                Return True
                                        End Select
                                End Select
                                Select Case CInt(Format(ver, "00") & Format(rev, "00"))
                                    Case Is >= 571
                                        Select Case DeviceModel
                                            Case "DRY", "iDRY"
                                                Return True
                                        End Select
                                End Select

                            ' Commands not named here are available on every model.
                            Case Else
                                Return True
                        End Select

                End Select

            End If

            Return False

        End Function

        Public Overridable Function IsTxCmdEnabled( _
                                ByVal pTxCommand As String, _
                                ByVal pFlags() As Integer _
                                ) As Boolean Implements Interfaces.daStdProtocolInterface.IsTxCmdEnabled

            ' Being enabled is a separate check from being available, and it depends only on the
            ' command and the flag array passed to daDAQRainbowBaseConstants.IsEnabled.
            Return daDAQRainbowBaseConstants.IsEnabled(pTxCommand, pFlags)

        End Function

        Public Sub CommReset() Implements Interfaces.daStdProtocolInterface.CommReset
        End Sub

        Public Sub SendAgainOnError(ByVal pTxCommand As String, ByVal pRxStatus As String) Implements Interfaces.daStdProtocolInterface.SendAgainOnError
            ' Only the exact pair, command "ON" with status "TURNON", sets pr_contatore to -1. Any
            ' other command or status leaves it unchanged.
            If pTxCommand = "ON" AndAlso pRxStatus = "TURNON" Then pr_contatore = -1
        End Sub

#End Region

    End Class

End Namespace
