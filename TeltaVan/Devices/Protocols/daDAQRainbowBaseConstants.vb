' Defines bit-mask constants for two command flag words and a shared check that decides whether a
' named text command may be sent, given the flags currently in force. The caller passes a
' two-element array: element 0 holds the CMD1 bits and element 1 holds the CMD2 bits. IsEnabled
' first settles a group of command-name prefixes against one CMD1 bit. It then matches exact
' names, each against its own bit, and returns False for anything not granted.
Imports System.io
Imports System.text
Imports System.runtime.serialization.formatters.binary
Imports System.Security.Cryptography

Namespace Devices.Protocols

    ' *****************************************************************************************
    ' Class implementing methods to work with a Rainbow - Device Server (for DotNet COM)
    ' *****************************************************************************************
    Public Class daDAQRainbowBaseConstants

        ' command flags CMD1
        Public Const CO_CMD1_ON As Integer = 1
        ''' <summary>
        ''' Each CMD1 value is a distinct power of two, from bit 0 up to bit 24 (16777216). Several
        ''' can therefore be combined with Or into pFlags(0) and tested one at a time with And.
        ''' </summary>
        Public Const CO_CMD1_OFF As Integer = 2
        Public Const CO_CMD1_RUN As Integer = 4
        Public Const CO_CMD1_CONFIGURATION As Integer = 8
        Public Const CO_CMD1_STATUS As Integer = 16
        Public Const CO_CMD1_SCALEUP As Integer = 32
        Public Const CO_CMD1_SCALEDOWN As Integer = 64
        Public Const CO_CMD1_ANALYSIS As Integer = 128
        Public Const CO_CMD1_STANDBY As Integer = 256
        Public Const CO_CMD1_STARTLAV As Integer = 512
        Public Const CO_CMD1_STARTFCO As Integer = 1024
        Public Const CO_CMD1_STARTMCO As Integer = 2048
        Public Const CO_CMD1_STARTMCL As Integer = 4096
        Public Const CO_CMD1_STARTSAT As Integer = 8192
        Public Const CO_CMD1_STARTCAL As Integer = 16384
        Public Const CO_CMD1_STOP As Integer = 32768
        Public Const CO_CMD1_ACCEPT As Integer = 65536
        Public Const CO_CMD1_REFUSE As Integer = 131072
        Public Const CO_CMD1_CHKTAR As Integer = 262144
        Public Const CO_CMD1_STARTMCC As Integer = 524288
        Public Const CO_CMD1_STARTFST As Integer = 1048576
        ''' <summary>
        ''' This bit also gates the global commands and the prefix group.
        ''' </summary>
        Public Const CO_CMD1_CHECKSTAB As Integer = 2097152
        Public Const CO_CMD1_STRDEF As Integer = 4194304
        Public Const CO_CMD1_STARTIST As Integer = 8388608
        Public Const CO_CMD1_STARTDIT As Integer = 16777216
        ' command flags CMD2
        Public Const CO_CMD2_RESET As Integer = 1
        ''' <summary>
        ''' CMD2 masks reuse the same numeric range as CMD1, so SETTMP = 2 equals CO_CMD1_OFF. They
        ''' are only meaningful when tested against pFlags(1), and mixing up the array elements
        ''' would grant the wrong commands. CO_CMD2_RESET is not consulted by IsEnabled.
        ''' </summary>
        Public Const CO_CMD2_SETTMP As Integer = 2
        Public Const CO_CMD2_SETTSB As Integer = 4
        Public Const CO_CMD2_SETFCO As Integer = 8
        Public Const CO_CMD2_SETMMC As Integer = 16
        Public Const CO_CMD2_SETTMC As Integer = 32
        Public Const CO_CMD2_SETBSV As Integer = 64
        Public Const CO_CMD2_SETSLV As Integer = 128
        Public Const CO_CMD2_SETOFV As Integer = 256
        Public Const CO_CMD2_SETBSB As Integer = 512
        Public Const CO_CMD2_SETSLB As Integer = 1024
        Public Const CO_CMD2_SETOFB As Integer = 2048
        Public Const CO_CMD2_SETOFA As Integer = 4096
        Public Const CO_CMD2_SETCKS As Integer = 8192
        Public Const CO_CMD2_SETSMD As Integer = 16384
        Public Const CO_CMD2_SETPST As Integer = 32768
        Public Const CO_CMD2_SETFLG As Integer = 65536
        Public Const CO_CMD2_SETMAT As Integer = 131072
        Public Const CO_CMD2_SETC1V As Integer = 262144
        Public Const CO_CMD2_SETC2V As Integer = 524288
        Public Const CO_CMD2_SETC1B As Integer = 1048576
        Public Const CO_CMD2_SETC2B As Integer = 2097152
        Public Const CO_CMD2_SETCEL As Integer = 4194304
        Public Const CO_CMD2_SETCML As Integer = 8388608
        Public Const CO_CMD2_SETCMC As Integer = 16777216
        Public Const CO_CMD2_SETCST As Integer = 33554432
        Public Const CO_CMD2_SETSCA As Integer = 67108864
        ''' <summary>
        ''' This is bit 27, the highest CMD2 bit defined. It still fits in a positive Integer, so
        ''' the "&gt; 0" tests stay valid for it.
        ''' </summary>
        Public Const CO_CMD2_SETVLX As Integer = 134217728 'new June 11

        ''' <summary>
        ''' The D suffix makes this an exact Decimal literal rather than a Double.
        ''' </summary>
        Public Const CO_FCSTABILAB As Decimal = 0.5D

        ' ===========================================================================
        ' Check if a command is allowed for a given flag
        ' ===========================================================================
        Public Shared Function IsEnabled(ByVal pCommand As String, ByVal pFlags() As Integer) As Boolean
            ' The guard runs before any indexing. Every later read of pFlags(0) or pFlags(1) is
            ' therefore in range, and an empty or one-element array disables every command,
            ' including those that otherwise return True unconditionally.
            If pFlags Is Nothing OrElse pFlags.Length < 2 Then Return False
            ' ------------------------------
            ' check prohibited results
            ' ------------------------------
            If pCommand.StartsWith("PRESETANALYSIS") OrElse pCommand.StartsWith("STARTANALYSIS") OrElse pCommand.StartsWith("READANALYSIS") OrElse _
               pCommand.StartsWith("LOCKWD") OrElse pCommand.StartsWith("UNLOCK") OrElse pCommand.StartsWith("CLOSEW") OrElse pCommand.StartsWith("CHKWND") OrElse _
               pCommand.StartsWith("HISTRY") OrElse pCommand.StartsWith("SYNCRO") OrElse pCommand.StartsWith("GETINF") OrElse pCommand.StartsWith("GETCOL") Then
                ' This prefix test runs before the Select, so any name starting with one of these prefixes is decided
                ' here alone. That includes exact names such as "LOCKWD" and longer names carrying
                ' a suffix.
                If (pFlags(0) And CO_CMD1_CHECKSTAB) > 0 Then
                    ' The And result here is either 0 or 2097152, so "> 0" is a plain bit-set
                    ' test.
                    Return True
                Else
                    Return False
                End If
            End If
            ' ------------------------------
            ' global commands
            ' ------------------------------
            Select Case pCommand
                ' LOCKWD, UNLOCK, CLOSEW, CHKWND, HISTRY, SYNCRO and GETCOL are already decided by
                ' the prefix test above, so only the other names in this list reach this case.
                ' They need an exact match: "PADMCC" with pFlags(0) = 2097152 returns True, while
                ' "PADMCC1" matches no case and falls through to False.
                Case "LOCKWD", "UNLOCK", "CLOSEW", "CHKWND", _
                     "PADMCC", "PADMCL", "PADCEL", "PAIST1", "PAIST2", "PAFLAG", _
                     "HISTRY", "CERPDF", "CERTXT", "LIQPDF", "PRYPDF", "GCERPD", "GCERTX", "GLIQPD", "GPRYPD", _
                     "UPGRSW", "TRANSFER", "GETBIN", "UPGRADE", _
                     "SYNCRO", "GETCOL", "SETTIME", "SETDEV", "SETNET", "END-ON"
                    ' This gives the same outcome as the prefix test: one shared CMD1 bit enables
                    ' the whole administrative group regardless of the other flags.
                    If (pFlags(0) And CO_CMD1_CHECKSTAB) > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                ' Single-bit cases return True only when their bit is set; otherwise the Select
                ' ends and the final Return False applies. For example, "ON" with pFlags = {3, 0}
                ' gives 3 And 1 = 1, so True; with {2, 0} it gives 0, so False.
                Case "ON"
                    If (pFlags(0) And CO_CMD1_ON) > 0 Then Return True
                Case "OFF"
                    If (pFlags(0) And CO_CMD1_OFF) > 0 Then Return True
                ' STYOFF has no bit of its own and is enabled exactly when RUN is.
                Case "RUN", "STYOFF"
                    If (pFlags(0) And CO_CMD1_RUN) > 0 Then Return True
                Case "CONFIGURATION"
                    If (pFlags(0) And CO_CMD1_CONFIGURATION) > 0 Then Return True
                ' MCLRES, DITRES, STATUS and the GET& group below all share the STATUS bit (16).
                ' Clearing it disables all of them together.
                Case "MCLRES"
                    If (pFlags(0) And CO_CMD1_STATUS) > 0 Then Return True
                Case "DITRES"
                    If (pFlags(0) And CO_CMD1_STATUS) > 0 Then Return True
                Case "STATUS"
                    If (pFlags(0) And CO_CMD1_STATUS) > 0 Then Return True ' hack
                Case "SCALEUP"
                    If (pFlags(0) And CO_CMD1_SCALEUP) > 0 Then Return True
                Case "SCALEDOWN"
                    If (pFlags(0) And CO_CMD1_SCALEDOWN) > 0 Then Return True
                ' Only the exact name "ANALYSIS" reaches here; names beginning with
                ' "STARTANALYSIS", "PRESETANALYSIS" or "READANALYSIS" were already decided by the
                ' CHECKSTAB prefix test.
                Case "ANALYSIS"
                    If (pFlags(0) And CO_CMD1_ANALYSIS) > 0 Then Return True
                Case "STANDBY"
                    If (pFlags(0) And CO_CMD1_STANDBY) > 0 Then Return True
                Case "START&LAV"
                    If (pFlags(0) And CO_CMD1_STARTLAV) > 0 Then Return True
                ' No CMD1 bit exists for this command. It is allowed whenever the array passed the
                ' length guard, whatever the flag values.
                Case "START&MOT"
                    Return True ' always start
                Case "START&FCO"
                    If (pFlags(0) And CO_CMD1_STARTFCO) > 0 Then Return True
                Case "START&MCO"
                    If (pFlags(0) And CO_CMD1_STARTMCO) > 0 Then Return True
                Case "START&MCL"
                    If (pFlags(0) And CO_CMD1_STARTMCL) > 0 Then Return True
                ' START&DIT uses bit 24, the highest CMD1 command bit, so the CMD1 word can reach
                ' 16777216 or more.
                Case "START&DIT"
                    If (pFlags(0) And CO_CMD1_STARTDIT) > 0 Then Return True
                Case "START&SAT"
                    If (pFlags(0) And CO_CMD1_STARTSAT) > 0 Then Return True
                Case "START&MCC"
                    If (pFlags(0) And CO_CMD1_STARTMCC) > 0 Then Return True
                Case "START&IST"
                    If (pFlags(0) And CO_CMD1_STARTIST) > 0 Then Return True
                Case "START&FST"
                    If (pFlags(0) And CO_CMD1_STARTFST) > 0 Then Return True
                Case "START&CAL"
                    If (pFlags(0) And CO_CMD1_STARTCAL) > 0 Then Return True
                Case "CHKTAR"
                    If (pFlags(0) And CO_CMD1_CHKTAR) > 0 Then Return True
                Case "STOP"
                    If (pFlags(0) And CO_CMD1_STOP) > 0 Then Return True
                Case "ACCEPT"
                    If (pFlags(0) And CO_CMD1_ACCEPT) > 0 Then Return True
                Case "REFUSE"
                    If (pFlags(0) And CO_CMD1_REFUSE) > 0 Then Return True
                Case "STRDEF"
                    If (pFlags(0) And CO_CMD1_STRDEF) > 0 Then Return True

                ' RESET is allowed unconditionally once the guard passes; the CO_CMD2_RESET bit in
                ' pFlags(1) has no effect on this result.
                Case "RESET"
                    If True Then Return True ' hack
                ' From here the SET& commands test the second flag word. For example, "SET&FCO"
                ' with pFlags = {0, 8} gives 8 And 8 = 8, so True even though every CMD1 bit is
                ' clear.
                Case "SET&TMP"
                    If (pFlags(1) And CO_CMD2_SETTMP) > 0 Then Return True
                Case "SET&TSB"
                    If (pFlags(1) And CO_CMD2_SETTSB) > 0 Then Return True
                Case "SET&FCO"
                    If (pFlags(1) And CO_CMD2_SETFCO) > 0 Then Return True
                Case "SET&MMC"
                    If (pFlags(1) And CO_CMD2_SETMMC) > 0 Then Return True
                Case "SET&TMC"
                    If (pFlags(1) And CO_CMD2_SETTMC) > 0 Then Return True
                Case "SET&BSV"
                    If (pFlags(1) And CO_CMD2_SETBSV) > 0 Then Return True
                Case "SET&SLV"
                    If (pFlags(1) And CO_CMD2_SETSLV) > 0 Then Return True
                Case "SET&OFV"
                    If (pFlags(1) And CO_CMD2_SETOFV) > 0 Then Return True
                Case "SET&BSB"
                    If (pFlags(1) And CO_CMD2_SETBSB) > 0 Then Return True
                Case "SET&SLB"
                    If (pFlags(1) And CO_CMD2_SETSLB) > 0 Then Return True
                Case "SET&OFB"
                    If (pFlags(1) And CO_CMD2_SETOFB) > 0 Then Return True
                Case "SET&OFA"
                    If (pFlags(1) And CO_CMD2_SETOFA) > 0 Then Return True
                Case "SET&CKS"
                    If (pFlags(1) And CO_CMD2_SETCKS) > 0 Then Return True
                Case "SET&SMD"
                    If (pFlags(1) And CO_CMD2_SETSMD) > 0 Then Return True
                Case "SET&PST"
                    If (pFlags(1) And CO_CMD2_SETPST) > 0 Then Return True
                Case "SET&FLG"
                    If (pFlags(1) And CO_CMD2_SETFLG) > 0 Then Return True
                Case "SET&MAT"
                    If (pFlags(1) And CO_CMD2_SETMAT) > 0 Then Return True
                Case "SET&C1V"
                    If (pFlags(1) And CO_CMD2_SETC1V) > 0 Then Return True
                Case "SET&C2V"
                    If (pFlags(1) And CO_CMD2_SETC2V) > 0 Then Return True
                Case "SET&C1B"
                    If (pFlags(1) And CO_CMD2_SETC1B) > 0 Then Return True
                Case "SET&C2B"
                    If (pFlags(1) And CO_CMD2_SETC2B) > 0 Then Return True
                Case "SET&CEL"
                    If (pFlags(1) And CO_CMD2_SETCEL) > 0 Then Return True
                Case "SET&CMC"
                    If (pFlags(1) And CO_CMD2_SETCMC) > 0 Then Return True
                Case "SET&CML"
                    If (pFlags(1) And CO_CMD2_SETCML) > 0 Then Return True
                Case "SET&CST"
                    If (pFlags(1) And CO_CMD2_SETCST) > 0 Then Return True
                Case "SET&SCA"
                    If (pFlags(1) And CO_CMD2_SETSCA) > 0 Then Return True
                ' Enabling SET&VLX requires pFlags(1) to include 134217728, for example 134217728
                ' Or 8 = 134217736 also enables SET&FCO.
                Case "SET&VLX"
                    If (pFlags(1) And CO_CMD2_SETVLX) > 0 Then Return True

                ' These read commands are gated by the CMD1 STATUS bit in pFlags(0), not by their
                ' SET& counterparts in pFlags(1). So "GET&CEL" can be allowed while "SET&CEL" is
                ' refused, and the reverse.
                Case "GET&CEL", "GET&CKS", "GET&CML", "GET&CMC", "GET&CST"
                    If (pFlags(0) And CO_CMD1_STATUS) > 0 Then Return True

            End Select
            ' This is reached by unknown command names and by every single-bit case whose bit was
            ' clear, so anything not explicitly granted is refused.
            Return False
        End Function

    End Class


End Namespace
