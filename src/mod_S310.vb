''' <summary>
''' Drives a servo amplifier through the frmMain.ComMotor serial port with text commands that end in
''' CR LF, and keeps its latest state in module-level structures for the rest of the program. Every
''' command goes through EnviarTramaStr_EsperarRespuesta. That method sends with EnviarTramaStr,
''' waits a fixed number of milliseconds while pumping window messages, then takes whatever text has
''' arrived. LimpiarRespuesta strips the prompt, the line breaks and the command name from that
''' text. S310_Stat, S310_Status, S310_TRJSTAT and S310_ActualizarEstadoIO turn hex or
''' space-separated replies into Estado_SINO or Estado_Activo fields, writing Indeterminado when a
''' reply is missing or malformed. MAX_REINTENTOS is shared state that starts at 1 and becomes 3
''' once S310_InicializarConfiguracion has run, so retry behaviour depends on whether that call has
''' happened.
''' </summary>
Module mod_S310
    Public S310_NUMLICENCIA_MEXICO = "820341134"
    Public S310_NUMLICENCIA_DALLETRA = "820386358"
    Public SN_MESA_MANUAL_DEMO = "1543456"
    ''' <summary>
    ''' Filled in this module by S310_ActualizarEstadoIO from the space-separated STATIO reply and
    ''' overwritten on every refresh.
    ''' </summary>
    Public EstadosIO As EstadosIO_S310
    ''' <summary>
    ''' Assigned to ComMotor.ReadTimeout on each attempt in EnviarTramaStr_EsperarRespuesta. The
    ''' wait for a reply comes from that method's timeout argument, not from this value.
    ''' </summary>
    Private Const MAX_RETARDO_COMUNICACIONES As Integer = 500
    ''' <summary>
    ''' Field order matches the token order S310_ActualizarEstadoIO reads: tokens 0 to 3 go to IN1
    ''' to IN4, token 4 to ENABLE, and tokens 5 and 6 to OUT1 and OUT2.
    ''' </summary>
    Public Structure EstadosIO_S310
        'INPUTS Y OUTPUTS
        Public IN1 As Estado_Activo
        Public IN2 As Estado_Activo
        Public IN3 As Estado_Activo
        Public IN4 As Estado_Activo
        Public [ENABLE] As Estado_Activo
        Public OUT1 As Estado_Activo
        Public OUT2 As Estado_Activo
    End Structure


    ''' <summary>
    ''' Written by two readers: S310_Stat fills the bit 0 to 10 fields from STAT, and S310_Status
    ''' fills the status fields from STATUS. Each half can therefore be stale or Indeterminado
    ''' independently of the other.
    ''' </summary>
    Public S310_ESTADO As EstadoS310
    ''' <summary>
    ''' The BIT n comments give the position in the reversed binary string built by
    ''' Number2BinaryString, where index 0 is the least significant bit of the hex value.
    ''' </summary>
    Public Structure EstadoS310
        'BIT 0
        Public Output_stage_enabled As Estado_SINO
        'BIT 1
        Public Controller_ready As Estado_SINO
        'BIT 2
        Public Password_activo As Estado_SINO
        'BIT 3
        Public Service_function_activo As Estado_SINO
        'BIT 4
        Public PLC_passwordActivo As Estado_SINO
        'BIT 5
        Public Hay_HardwareReset As Estado_SINO
        'BIT 6
        Public Hay_ConfiguracionAlterada As Estado_SINO
        'BIT 7
        Public Rele_SeguridadActivado As Estado_SINO
        'BIT 8
        Public Hay_DiscrepanciaRamEeprom As Estado_SINO
        'BIT 9
        Public Hay_SlotExpansion As Estado_SINO
        'BIT 10
        Public Hay_parametroRamModificado As Estado_SINO

        'BIT STATUS
        Public Hw_enable As Estado_SINO
        Public Sw_enable As Estado_SINO
        Public Amplificador_ready As Estado_SINO
        Public Movimiento_activado As Estado_SINO
        Public Referencia_set As Estado_SINO
        Public Home_position As Estado_SINO
        Public Signal_Position As Estado_SINO
        Public Homing_progress As Estado_SINO
        Public Jog_mode As Estado_SINO
    End Structure

    ''' <summary>
    ''' Written by S310_TRJSTAT, which expands the TRJSTAT reply into a 30-character reversed bit
    ''' string and copies selected positions into these fields.
    ''' </summary>
    Public S310_EstadoTRJ As EstadoTRJ

    Public Structure EstadoTRJ
        'BIT0
        Public MotionFinished As Estado_SINO
        'BIT 16
        Public MotionTaskActivo As Estado_SINO
        'BIT 17
        Public ReferencePointSet As Estado_SINO
        'BIT18
        Public HomePosition As Estado_SINO
        'bit19
        Public InPosition As Estado_SINO
        'bit 21
        Public HomeMovingActivate As Estado_SINO
        'bit22
        Public JogMoveActive As Estado_SINO
        'bit 23
        'NO INCLUIDO, SE CONSULTA POR RS232
        'BIT24
        'NO INCLUIDO, SE CONSULTA POR RS232
    End Structure

    ''' <summary>
    ''' SI and NO hold a decoded bit. Indeterminado (255) is written whenever a reply is empty, not
    ''' hex, too short or raises an exception, so callers must read it as unknown rather than as NO.
    ''' </summary>
    Public Enum Estado_SINO
        SI = 1
        NO = 0
        Indeterminado = 255
    End Enum

    ''' <summary>
    ''' Number of send attempts per command in EnviarTramaStr_EsperarRespuesta. It is set to 3 at
    ''' the end of S310_InicializarConfiguracion and on its error path. Before that call a missing
    ''' reply costs one wait; afterwards it costs up to three.
    ''' </summary>
    Private MAX_REINTENTOS As Byte = 1

    ''' <summary>
    ''' Used by S310_Posicionar_With_Task_Relativo: Retroceder negates the distance before it is
    ''' sent, and Avanzar leaves it as given.
    ''' </summary>
    Public Enum Tipo_Movimiento
        Avanzar = 0
        Retroceder = 1
    End Enum

    ''' <summary>
    ''' Same three-state scheme as Estado_SINO for the I/O snapshot. A token "1" maps to Activado,
    ''' "0" to Desactivado, and anything else, or a failed read, to Indeterminado.
    ''' </summary>
    Public Enum Estado_Activo
        Desactivado = 0
        Activado = 1
        Indeterminado = 255
    End Enum


    ''' <summary>
    ''' Blocks the caller for about ms milliseconds but keeps calling Application.DoEvents. The
    ''' window therefore repaints, and queued UI events, including clicks that start other serial
    ''' commands, can run inside the wait. An ms of 0 or less returns at once because the deadline
    ''' has already passed.
    ''' </summary>
    Public Sub Delay(ms As Integer)
        'Delay espera pasivo mientras se va refrescando la pantalla
        Try
            Dim deadline As DateTime = Now.AddMilliseconds(ms)
            ' Busy loop on the wall clock: it keeps the thread busy for the whole wait, and a
            ' change of system time during the wait shortens or lengthens it.
            Do While Now < deadline
                Application.DoEvents()
            Loop
        Catch ex As Exception
            frmMain.Debug("Error delay: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Converts a number written in the given base into a binary string, left-padded with zeros to
    ''' lentotal characters. With Voltear True the string is reversed so that index i holds bit i.
    ''' Example: "0005", base 16, length 16, reversed gives "1010000000000000", so positions 0 and 2
    ''' are "1". On any parse error it returns "0", a one-character string, so callers that index
    ''' past position 0 throw and fall into their own Catch.
    ''' </summary>
    Public Function Number2BinaryString(numero As String, base As Integer, lentotal As Integer, Optional Voltear As Boolean = False) As String
        Try
            Dim ret As String = ""
            ' Convert.ToInt32 takes at most 8 hex digits. A value with the top bit set becomes
            ' negative, and its binary form is 32 characters long.
            ret = Convert.ToString(Convert.ToInt32(numero, base), 2) 'convierto a binario de una cadena hex
            ' PadLeft never shortens, so a result longer than lentotal keeps its full length.
            ret = ret.PadLeft(lentotal, "0"c)
            If Not Voltear Then
                Return ret
            Else
                Return StrReverse(ret)
            End If
        Catch ex As Exception
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Sends one command and returns the raw text that arrived within timeout milliseconds. It
    ''' returns "" if nothing came, if the command was empty or if an error occurred. Each attempt
    ''' resends the whole frame, and the loop stops at the first non-empty read. The reply is not
    ''' checked for completeness: text arriving after the wait is not part of the result.
    ''' </summary>
    Public Function EnviarTramaStr_EsperarRespuesta(Trama As String, Optional timeout As Integer = 10) As String
        On Error GoTo ErrHandler
        EnviarTramaStr_EsperarRespuesta = ""
        If Trama.Length = 0 Then
            Exit Function
        End If
        ' With MAX_REINTENTOS at 3 and a silent amplifier, a call with timeout 50 waits about 150
        ' ms in total before returning "".
        For i As Integer = 1 To MAX_REINTENTOS

            Console.WriteLine(i & "/" & MAX_REINTENTOS & " Envio trama: " & Trama)
            ' Reset on each attempt so a failed attempt never leaves earlier text in the return
            ' value.
            EnviarTramaStr_EsperarRespuesta = ""
            EnviarTramaStr(Trama)
            frmMain.ComMotor.ReadTimeout = MAX_RETARDO_COMUNICACIONES
            ' The reply is collected only after the full timeout, even if it arrived sooner, so
            ' every command costs at least timeout ms.
            Delay(timeout)
            ' BytesToRead is an Integer tested as a Boolean here; any count above zero counts as
            ' True.
            If frmMain.ComMotor.BytesToRead Then
                EnviarTramaStr_EsperarRespuesta = frmMain.ComMotor.ReadExisting
            End If
            'trama de respuesta
            Console.WriteLine("         Recibo trama:" & EnviarTramaStr_EsperarRespuesta)
            ' Length is also tested as a Boolean: a non-empty reply ends the retries, and an empty
            ' one leads to another attempt.
            If EnviarTramaStr_EsperarRespuesta.Length Then
                Console.WriteLine()
                Exit For
            Else
                Application.DoEvents()
            End If
        Next
        Exit Function
' After an error the function returns whatever was assigned to it before the failure, normally "".
ErrHandler:
        Console.WriteLine("Error: " & Err().Number & " ==> " & Err().Description)
    End Function

    ''' <summary>
    ''' Writes one frame and reports whether it reached the port. Returns True for an empty frame
    ''' without touching the port, and False if the port is closed or the write fails. It does not
    ''' wait for or read any reply.
    ''' </summary>
    Public Function EnviarTramaStr(Trama As String) As Boolean
        Try
            If Trama.Length = 0 Then
                Return True
            End If
            If Not frmMain.ComMotor.IsOpen Then
                Return False
            End If
            ' The input buffer is emptied before writing so that the next read holds only the
            ' answer to this frame. This also drops any late reply to the previous command. (The
            ' output buffer is left alone: emptying it drops a previous command not yet sent.)
            frmMain.ComMotor.DiscardInBuffer()

            ' A write that cannot finish within 800 ms throws a TimeoutException, which the Catch
            ' turns into a message box and False.
            frmMain.ComMotor.WriteTimeout = 800
            ' Añade CR LF de control
            frmMain.ComMotor.Write(Trama & vbCrLf)
            frmMain.Debug(">>:" & Trama)
            Return True

        Catch ex As Exception
            ' Inside a Catch the Err object also holds the caught exception, so Err.Description
            ' shows its message.
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Error Enviando")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Strips the "--&gt;" prompt, every CR LF pair and every occurrence of the command text from a
    ''' reply. Example: "STAT" &amp; vbCrLf &amp; "H0003" &amp; vbCrLf &amp; "--&gt;" with comando
    ''' "STAT" becomes "STATH0003" after the first two replacements, then "H0003". All occurrences
    ''' are removed, not only a leading echo, so for a one-letter command any matching letter inside
    ''' the value disappears too. A lone CR or LF is left in place.
    ''' </summary>
    Public Function LimpiarRespuesta(trama As String, comando As String) As String
        Try
            trama = trama.Replace("-->", "")
            trama = trama.Replace(vbCrLf, "")
            trama = trama.Replace(comando, "")
            Return trama
        Catch ex As Exception
            ' If trama is Nothing or comando is empty the Replace call throws, and trama is
            ' returned as far as it had been cleaned.
            frmMain.Debug("Error al limpiar la respuesta: " & ex.Message)
            Return trama
        End Try
    End Function

    ''' <summary>
    ''' Writes the full parameter set to the amplifier one command at a time, each with a 50 ms wait
    ''' whose reply is only printed to the console. Replies are not checked, so a rejected parameter
    ''' goes unnoticed here. The run blocks the caller for at least 50 ms per array entry, and only
    ''' the DoEvents in Delay keeps the window responsive.
    ''' </summary>
    Public Sub S310_InicializarConfiguracion()
        'Envio de configuracion

        Try
            'Esperamos 50ms después de cada comando por si tiene retorno
            Console.WriteLine(EnviarTramaStr_EsperarRespuesta("RS232T 2500", 50))
            ' RS232T and PROMPT are sent before MAX_REINTENTOS is forced to 1, so they use
            ' whatever retry count is current at the time.
            Console.WriteLine(EnviarTramaStr_EsperarRespuesta("PROMPT 0", 50))
            ' Entries are sent verbatim in array order, including those starting with ";". Adding,
            ' removing or reordering entries changes what the amplifier receives and how long the
            ' run takes.
            Dim comandos() As String = {"OPTION H0000", "OPTION2 H0000", "DPWM 0", "DRVCNFG3 16", "DRVCNFG4 0", "FW 5.55", "PBALRES 0", "PRBASE 20", "PUNIT 11", "UID 0", "VUNIT 1", "ACCUNIT 0", "IN10MODE 0", "IN11MODE 0", "IN12MODE 0", "IN13MODE 0", "IN14MODE 0", "IN15MODE 0", "IN16MODE 0", "IN17MODE 0", "IN18MODE 0", "IN19MODE 0", "IN1MODE 12", "IN20MODE 0", "IN2MODE 0", "IN3MODE 0", "IN4MODE 0", "IN5MODE 0", "IN6MODE 0", "IN7MODE 0", "IN8MODE 0", "IN9MODE 0", "MDRV 0", "MKT 0.08", "MNAME FERTABLE", "MNUMBER 0", "MPITCH 32000", "MTYPE 1", "FBTYPE 0", "MIPEAK 13", "MSPEED 3000", "PGEARI 9000", "PGEARO 5", "PMODE 1", "VBUSBAL 1", "VBUSBOFFS 0", "VLIMN 3000", "VLIMP 3000", "ARHPD 0", "ARHPF 1000", "ARLP2 0", "ARLPD 0", "ARLPF 160", "IPEAKN 10", "IPEAKP 10", "MAXISETP 0", "MAXVSETP 0", "MICONT 3.2", "MTIME 16", "PVMAXN 1000", "PVMAXP 1000", "EXTPOS 0", "FBGEARI 1", "FBGEARO 1", "GEARMODE 0", "ACC 300", "ACCR 500", "ACTFAULT 0", ";ADC0 0", ";ADC1 0", ";ADC10 0", ";ADC11 0", ";ADC12 0", ";ADC13 0", ";ADC14 0", ";ADC15 0", ";ADC2 24", ";ADC3 69", ";ADC6 2260", ";ADC7 2270", ";ADC8 0", ";ADC9 0", ";ADDR 0", "AENA 0", "ALIAS FERTABLE", "AN11NR 0", "AN11RANGE 0", "AN1TRIG 0", "AN2TRIG 0", "ANCNFG 0", "ANDB 0", "ANHFACT1 100", "ANHFACT2 100", ";ANOFF1 0", ";ANOFF2 0", "ASMWAIT 100", "AUTOHOME 0", "AVZ1 1", "AVZ2 1", "BISSCNFG 0", "BQMODE 1", "BUILDRK 0", "BUILDRP 0", "BUSP0 0", "BUSP1 0", "BUSP2 0", "BUSP3 0", "BUSP4 0", "BUSP5 0", "BUSP6 0", "BUSP7 1", "BUSP8 0", "CBAUD 500", "CINPOS 0", "CLRWARN 0", "CMDDLY 0", "COGFILT 0.1", "COGMODE 0", "COGRED 0.1", "CPHASE 1", "DEC 300", "DECDIS 10", "DECR 500", "DECSTOP 10", "DENA 0", "DILIM 0", "DIR 21", "DIRIN 0", "DIROUT 0", "DNBAUD 125", "DNMACID 63", "DPRVAR1 0", "DPRVAR10 0", "DPRVAR11 0", "DPRVAR12 0", "DPRVAR13 0", "DPRVAR14 0", "DPRVAR15 0", "DPRVAR16 0", "DPRVAR2 0", "DPRVAR3 0", "DPRVAR4 0", "DPRVAR5 0", "DPRVAR6 0", "DPRVAR7 0", "DPRVAR8 0", "DPRVAR9 0", "DPV17 0", "DPV18 0", "DPV19 0", "DPV20 0", "DPV21 0", "DPV22 0", "DPV23 0", "DPV24 0", "DPV25 0", "DPV26 0", "DPV27 0", "DPV28 0", "DPV29 0", "DPV30 0", "DPV31 0", "DPV32 0", "DPV33 0", "DPV34 0", "DPV35 0", "DPV36 0", "DPV37 0", "DPV38 0", "DPV39 0", "DPV40 0", "DPV41 0", "DPV42 0", "DPV43 0", "DPV44 0", "DPV45 0", "DPV46 0", "DPV47 0", "DPV48 0", "DPV49 0", "DPV50 0", "DPV51 0", "DPV52 0", "DPV53 0", "DPV54 0", "DPV55 0", "DPV56 0", "DPV57 0", "DPV58 0", "DPV59 0", "DPV60 0", "DPV61 0", "DPV62 0", "DPV63 0", "DPV64 0", "DREF 32", "DRVCNFG 0", "DRVCNFG2 268435456", "ECATCSA 0", "EGEARI 1", "EGEARO 1", "EMRGTO 5000", "ENCIN 1024", "ENCLINES 1000", "ENCMODE 1", "ENCOUT 1024", "ENCPHASE 0", "ENCTO 2000", "ENCVON 0", "ENCZERO 0", "ENGAGE 0", "ERND 360000", "ERRCNFG 83894274", "ERRMASK 0", "ERRTIME 0", "ETHMODE 1", "EXTBRAKE 0", "EXTLATCH 0", "EXTWD 100", "FFTSW 0", "FHKP 12", "FHTN 300", "FILTMODE 1", "GEARFILT 4", "GEARI 1024", "GEARO 1", "GF 1", "GFTN 150", "GP 0.1", "GP2 0.1", "GPDELAY 0", "GPFFT 1", "GPFFTV 1", "GPFFV 1", "GPFFVDELAY 0", "GPS1 0", "GPS2 0", "GPTN 0", "GPTNTH1 0", "GPTNTH2 0", "GPTNTH3 0", "GU 0.1", "GUTN 1000", "GV 0.2", "GV2 0.2", "GVFR 1", "GVS1 0", "GVS2 0", "GVTN 6", "HALLDIR 0", "HALLENDIR 0", "HLIMIT1 0", "HLIMIT2 0", "HLIMIT3 0", "HWCNT 0", "I2TLIM 80", "ICMDVLIM 0", "IEXTT 0", "IEXTTLIM 0", "IN10TRIG 0", "IN11TRIG 0", "IN12TRIG 0", "IN13TRIG 0", "IN14TRIG 0", "IN15TRIG 0", "IN16TRIG 0", "IN17TRIG 0", "IN18TRIG 0", "IN19HCMD ECHO", "IN19LCMD ECHO", "IN19TRIG 0", "IN1HCMD ECHO", "IN1LCMD ECHO", "IN1TRIG 0", "IN20HCMD ECHO", "IN20LCMD ECHO", "IN20TRIG 0", "IN2HCMD ECHO", "IN2LCMD ECHO", "IN2PM 0", "IN2TRIG 0", "IN3HCMD ECHO", "IN3LCMD ECHO", "IN3TRIG 0", "IN4HCMD ECHO", "IN4LCMD ECHO", "IN4TRIG 0", "IN5TRIG 0", "IN6TRIG 0", "IN7TRIG 0", "IN8TRIG 0", "IN9TRIG 0", "INPT0 10", "INPT1 0", "INTERPOL 0", "IOLINK 0", "IQFILTK 0", "IQFILTTAU 200", "ISCALE1 20", "ISCALE2 20", "ISTFR 0", "IVTICK 2", "JRATIO 0", "KC 1", "KEYLOCK 0", "KTN 0.725", "MAXDIFF 2", "MAXSUMME 2121", "MAXTEMPE 75", "MAXTEMPH 80", "MAXTEMPM 322", "MBPDRVSTAT 0", "MBRAKE 0", "MCFW 1", "MCOSPHI 0.8", "MCTR 0", "MFR 50", "MIMR 2.5", "MINSUMME 270", "MJ 0.06", "ML 3.1", "MLGC 0.7", "MLGD 0.7", "MLGP 0.4", "MLGQ 9.3", "MPHASE 0", "MPHASE2 1000", "MPKD 10000", "MPKI 1000", "MPKP 600", "MPOLES 6", "MPR 500", "MPTIME 500", "MRESBW 600", "MRESPOLES 2", "MRS 1.83", "MSERIALNO 0", "MSG 0", "MSLBRAKE 8", "MTAB ", "MTANGLP 0", "MTR 150", "MUR 230", "MVANGLB 1500", "MVANGLF 20", "MVANGLMODE 0", "MVANGLP 20", "MVR 0", "NONBTB 1", "NREF 1", "NREFG 0", "NREFMT 0", "O10MODE 0", "O10TRIG 0", "O11MODE 0", "O11TRIG 0", "O12MODE 0", "O12TRIG 0", "O13MODE 0", "O13TRIG 0", "O14MODE 0", "O14TRIG 0", "O15MODE 0", "O15TRIG 0", "O16MODE 0", "O16TRIG 0", "O17MODE 0", "O17TRIG 0", "O18MODE 0", "O18TRIG 0", "O1MODE 7", "O1TRIG 0", "O2MODE 0", "O2TRIG 0", "O3MODE 0", "O3TRIG 0", "O4MODE 0", "O4TRIG 0", "O5MODE 0", "O5TRIG 0", "O6MODE 0", "O6TRIG 0", "O7MODE 0", "O7TRIG 0", "O8MODE 0", "O8TRIG 0", "O9MODE 0", "O9TRIG 0", "OPMODE 8", "OVRIDE 0", "P1 0", "P10 0", "P11 0", "P12 0", "P13 0", "P14 0", "P15 0", "P16 0", "P2 0", "P3 0", "P4 0", "P5 0", "P6 0", "P7 0", "P8 0", "P9 0", "PARCNFG 0", "PASSCNFG 0", ";PASSX 0", ";PASSXPLC 0", "PBALMAX 50", "PEINPOS 100", "PEMAX 262144", "PLLCOFFS 0", "PLLDOFFS 0", "PLLHUB 3", "PLLWOFFS 0", "POSCNFG 1", "PTARGOFFS 0", "PTBASE 4", "PTMIN 1667", "RDP 0", "RDPBIAS 10", "RDPBIAS2 10", "RDPCLAMP 0", "RDPKI 0", "RDPKP 0", "REFIP 5", "REFIP2 5", "REFLS 0", "REFMODE 0", "REFNOFFS 0", "RELTIME 0", "RESOLVER 1", "RESPHASE 0", ";RK 16388", "ROFFS 0", "ROFFSABS 0", "ROFFSSSI 0", "RUNIN 1", "SDLY 0", "SERCOFFS 0", "SERCSET 0", "SKIP1SP 0", "SKIP1W 0", "SKIP2SP 0", "SKIP2W 0", "SLACCMAX 31400", "SLEN 5", "SLIDK01 1", "SLIQK 1", "SLIQK1 0", "SLJSWITCH 500", "SLMODE 1", "SLTEMPM 0", "SLTSWITCH 200", "SRND 0", "SSIGRAY 0", "SSIINV 0", "SSIRESOL 0", "SSIREVOL 4", "SSIRXD 24", "SSITOUT 0", "STOPMODE 0", "SWCNFG 0", "SWE1 0", "SWE2 0", "SYNCSRC 0", "TBRAKE 100", "TBRAKE0 20", "TEMPMFILT 0", "TEN 0", "UCOMP 0", "UVLTMODE 0", "VBUSCNTMAX 25", "VBUSFACT 1", "VBUSLIM 90", "VBUSMIN 100", "VBUSRAMP 0", "VCOMM 3000", "VCTIME 24", "VEL0 5", "VINPOS 10", "VJOG 100", "VLO 0.5", "VMUL 1", "VOHPD 0.5", "VOHPF 0", "VOLPD 0", "VOSPD 3600", "VOSPDREF 0", "VOUTMAX 0.95", "VREF 1000", "VREF0 0.125", "VSCALE1 3000", "VSCALE2 3000", "VSTART 0.05", "VSTFR 0", "VWM 400", "WMASK 0", "WPOS 0", "WPOSE 0", "WPOSP 0", "WPOSX 0", "WSAMPL 0", "WSCNFG 0", "WSLOOP 5", "WSRED 1", "WSTIME 0", "WSTIME2 0", "WSTIME3 0"}
            ' One attempt per command during the bulk load, so a command without a reply costs 50
            ' ms instead of up to 150 ms.
            MAX_REINTENTOS = 1

            For i As Integer = 0 To comandos.Length - 1
                Console.WriteLine(EnviarTramaStr_EsperarRespuesta(comandos(i), 50))
            Next

            ' From here on, every command sent anywhere in the program gets up to three attempts.
            MAX_REINTENTOS = 3

        Catch ex As Exception
            ' The retry count is restored on the error path too, so an aborted load still leaves
            ' three attempts in place.
            MAX_REINTENTOS = 3
        End Try

    End Sub

    ''' <summary>
    ''' Brings the amplifier to a working state with three commands, then sets the home reference
    ''' type to 1 through S310_SetReferenciaHome, whose result is ignored. Any exception is
    ''' swallowed, so callers get no sign of failure.
    ''' </summary>
    Public Sub S310_InicializacionBasica()
        'Inicialización básica de la mesa. Se asume que la mesa ya tiene programada la flash con la configuración necesaria

        Try
            ' Waits here are only 5 to 10 ms, far shorter than in S310_InicializarConfiguracion. A
            ' slower reply therefore comes back as "" and is only printed.
            Console.WriteLine(EnviarTramaStr_EsperarRespuesta("PROMPT 0", 5))
            Console.WriteLine(EnviarTramaStr_EsperarRespuesta("OPMODE 8", 10))
            Console.WriteLine(EnviarTramaStr_EsperarRespuesta("EN", 10))

            'Configuracion de referencias absolutas
            S310_SetReferenciaHome(1)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sends DUMP, waits 800 ms, then splits the collected text on CR LF into one element per line.
    ''' The prompt and any echoed command are not stripped, so they can appear as elements. Returns
    ''' Nothing when nothing arrived or on error, so callers must test for Nothing before using the
    ''' array.
    ''' </summary>
    Public Function S310_LeerParametros() As String()

        Try
            Dim ret As String = ""
            ret = EnviarTramaStr_EsperarRespuesta("DUMP", 800)
            If ret.Length > 0 Then
                Return Split(ret, vbCrLf)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Console.WriteLine("Error: " & Err().Description)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the raw FW reply without LimpiarRespuesta, so any echo, line breaks and prompt are
    ''' still in the text.
    ''' </summary>
    Public Function S310_Firmware() As String
        Try
            Return EnviarTramaStr_EsperarRespuesta("FW", 10)
        Catch ex As Exception
            Console.WriteLine("Error al leer el firmware: ")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same query pattern as S310_Firmware, but the reply is cleaned so only the value text
    ''' remains. Returns "" when there is no reply.
    ''' </summary>
    Public Function S310_NumeroSerie() As String
        Try
            Return LimpiarRespuesta(EnviarTramaStr_EsperarRespuesta("SERIALNO", 10), "SERIALNO")
        Catch ex As Exception
            Console.WriteLine("Error al leer el nº de serie: ")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads the amplifier's error text. When it is anything other than exactly "no errors", it
    ''' clears the faults first and then asks the user whether to stop. A Yes sets mvarStopMesa and
    ''' calls the form's stop-test and coldstart handlers directly with Nothing arguments. The
    ''' cleaned reply is returned in every case, and "" on an exception.
    ''' </summary>
    Public Function S310_ErrorCodes() As String
        Try
            Dim ret As String = ""
            ret = EnviarTramaStr_EsperarRespuesta("ERRCODE", 50)
            ret = LimpiarRespuesta(ret, "ERRCODE")
            ' An empty reply means no answer and is not treated as an error, so a silent amplifier
            ' shows no dialog.
            If ret.Length > 0 And Not ret = "no errors" Then
                ' Faults are cleared before the dialog, so they are gone whether the user answers
                ' Yes or No. The dialog shows the text read before the clear.
                S310_LimpiarErrores()
                ' The MsgBox is modal, and S310_LeerEstadoActual calls this method, so the whole
                ' refresh halts until the user answers.
                If MsgBox("Error en el motor: " & ret & vbCrLf & "¿Reiniciar la mesa y cancelar?", MsgBoxStyle.YesNo, "Error en la mesa") = MsgBoxResult.Yes Then
                    mvarStopMesa = True
                    frmMain.btnPararTest_Click(Nothing, Nothing)
                    frmMain.lnkColdstart_LinkClicked(Nothing, Nothing)
                End If
            End If
            Return ret
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Same flow as S310_ErrorCodes for the STATCODE reply, with "no warnings" as the only text
    ''' that means nothing to report. Any other non-empty reply also clears faults and offers to
    ''' stop.
    ''' </summary>
    Public Function S310_StatCodes() As String
        Try
            Dim ret As String = ""
            ret = EnviarTramaStr_EsperarRespuesta("STATCODE", 50)
            ret = LimpiarRespuesta(ret, "STATCODE")
            If ret.Length > 0 And Not ret = "no warnings" Then
                S310_LimpiarErrores()
                If MsgBox("Error en el motor: " & ret & vbCrLf & "¿Reiniciar la mesa y cancelar?", MsgBoxStyle.YesNo, "Error en la mesa") = MsgBoxResult.Yes Then
                    mvarStopMesa = True
                    frmMain.btnPararTest_Click(Nothing, Nothing)
                    frmMain.lnkColdstart_LinkClicked(Nothing, Nothing)
                End If
            End If
            Return ret
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Sends CLRFAULT with a 10 ms wait and ignores the reply.
    ''' </summary>
    Public Sub S310_LimpiarErrores()
        EnviarTramaStr_EsperarRespuesta("CLRFAULT", 10)
    End Sub

    ''' <summary>
    ''' Refreshes every cached state structure in a fixed order, each call being its own round trip.
    ''' When replies arrive, one pass waits at least 20+20+20+50+50+20 = 180 ms. With three retries
    ''' set and a silent amplifier, it can wait up to three times that. S310_ErrorCodes and
    ''' S310_StatCodes may open a modal dialog partway through, and the I/O snapshot is read last,
    ''' after that dialog.
    ''' </summary>
    Public Sub S310_LeerEstadoActual()
        Try
            'Pantalla principal
            S310_Stat()
            S310_Status()
            S310_TRJSTAT()
            S310_ErrorCodes()
            S310_StatCodes()
            S310_ActualizarEstadoIO()
        Catch ex As Exception
            frmMain.Debug("Error al leer el estado: " & Err().Description)
        End Try
    End Sub
    ''' <summary>
    ''' Decodes the STAT reply into the first eleven S310_ESTADO fields. The reply is cleaned and
    ''' everything up to the first "H" is dropped; the rest must be hex. It is then expanded into a
    ''' 16-character reversed bit string where index n is bit n. An empty, non-hex or failing reply
    ''' marks all eleven fields Indeterminado.
    ''' </summary>
    Public Sub S310_Stat()
        Try
            Dim ret As String = ""

            ret = EnviarTramaStr_EsperarRespuesta("STAT", 20)
            ret = LimpiarRespuesta(ret, "STAT")

            If ret.Length > 0 Then
                ' InStr returns 0 when there is no "H", so Mid starts at position 1 and keeps the
                ' whole text; the hex check below then decides. Example: "H0003" becomes "0003".
                ret = Mid(ret, InStr(ret, "H") + 1)  're hay que cambiar la hex to bin si viene otro formato
                If ret.Length > 0 AndAlso Is_hex(ret) Then
                    ' Example: "0003" gives "1100000000000000", so bits 0 and 1 are set. Bits 0
                    ' and 1 are read inverted (a 0 bit means SI), so Output_stage_enabled and
                    ' Controller_ready become NO. From bit 2 on, a 1 bit means SI.
                    Dim binario As String = Number2BinaryString(ret, 16, 16, True)
                    'BIT O
                    If binario(0) = "0" Then
                        S310_ESTADO.Output_stage_enabled = Estado_SINO.SI
                    Else
                        S310_ESTADO.Output_stage_enabled = Estado_SINO.NO
                    End If
                    'BIT 1
                    If binario(1) = "0" Then
                        S310_ESTADO.Controller_ready = Estado_SINO.SI
                    Else
                        S310_ESTADO.Controller_ready = Estado_SINO.NO
                    End If
                    'BIT 2
                    If binario(2) = "1" Then
                        S310_ESTADO.Password_activo = Estado_SINO.SI
                    Else
                        S310_ESTADO.Password_activo = Estado_SINO.NO
                    End If
                    'BIT 3
                    If binario(3) = "1" Then
                        S310_ESTADO.Service_function_activo = Estado_SINO.SI
                    Else
                        S310_ESTADO.Service_function_activo = Estado_SINO.NO
                    End If
                    'BIT 4
                    If binario(4) = "1" Then
                        S310_ESTADO.PLC_passwordActivo = Estado_SINO.SI
                    Else
                        S310_ESTADO.PLC_passwordActivo = Estado_SINO.NO
                    End If
                    'BIT 5
                    If binario(5) = "1" Then
                        S310_ESTADO.Hay_HardwareReset = Estado_SINO.SI
                    Else
                        S310_ESTADO.Hay_HardwareReset = Estado_SINO.NO
                    End If
                    'BIT 6
                    If binario(6) = "1" Then
                        S310_ESTADO.Hay_ConfiguracionAlterada = Estado_SINO.SI
                    Else
                        S310_ESTADO.Hay_ConfiguracionAlterada = Estado_SINO.NO
                    End If
                    'BIT 7
                    If binario(7) = "1" Then
                        S310_ESTADO.Rele_SeguridadActivado = Estado_SINO.SI
                    Else
                        S310_ESTADO.Rele_SeguridadActivado = Estado_SINO.NO
                    End If
                    'BIT 8
                    If binario(8) = "1" Then
                        S310_ESTADO.Hay_DiscrepanciaRamEeprom = Estado_SINO.SI
                    Else
                        S310_ESTADO.Hay_DiscrepanciaRamEeprom = Estado_SINO.NO
                    End If
                    'BIT 9
                    If binario(9) = "1" Then
                        S310_ESTADO.Hay_SlotExpansion = Estado_SINO.SI
                    Else
                        S310_ESTADO.Hay_SlotExpansion = Estado_SINO.NO
                    End If
                    'BIT 10
                    If binario(10) = "1" Then
                        S310_ESTADO.Hay_parametroRamModificado = Estado_SINO.SI
                    Else
                        S310_ESTADO.Hay_parametroRamModificado = Estado_SINO.NO
                    End If
                Else
                    ' Jumps into the Else branch below, so a non-hex value resets the same fields
                    ' as an empty reply.
                    GoTo errorformato
                End If
            Else
' Shared target for both the empty-reply case and the jump from the non-hex case.
errorformato:
                S310_ESTADO.Output_stage_enabled = Estado_SINO.Indeterminado
                S310_ESTADO.Controller_ready = Estado_SINO.Indeterminado
                S310_ESTADO.Password_activo = Estado_SINO.Indeterminado
                S310_ESTADO.Service_function_activo = Estado_SINO.Indeterminado
                S310_ESTADO.PLC_passwordActivo = Estado_SINO.Indeterminado
                S310_ESTADO.Hay_HardwareReset = Estado_SINO.Indeterminado
                S310_ESTADO.Hay_ConfiguracionAlterada = Estado_SINO.Indeterminado
                S310_ESTADO.Rele_SeguridadActivado = Estado_SINO.Indeterminado
                S310_ESTADO.Hay_DiscrepanciaRamEeprom = Estado_SINO.Indeterminado
                S310_ESTADO.Hay_SlotExpansion = Estado_SINO.Indeterminado
                S310_ESTADO.Hay_parametroRamModificado = Estado_SINO.Indeterminado

            End If

        Catch ex As Exception
            ' Besides port errors, this is reached when Number2BinaryString falls back to "0" and
            ' indexing position 1 throws.
            frmMain.Debug("Error al leer el estado: " & Err().Description)

            S310_ESTADO.Output_stage_enabled = Estado_SINO.Indeterminado
            S310_ESTADO.Controller_ready = Estado_SINO.Indeterminado
            S310_ESTADO.Password_activo = Estado_SINO.Indeterminado
            S310_ESTADO.Service_function_activo = Estado_SINO.Indeterminado
            S310_ESTADO.PLC_passwordActivo = Estado_SINO.Indeterminado
            S310_ESTADO.Hay_HardwareReset = Estado_SINO.Indeterminado
            S310_ESTADO.Hay_ConfiguracionAlterada = Estado_SINO.Indeterminado
            S310_ESTADO.Rele_SeguridadActivado = Estado_SINO.Indeterminado
            S310_ESTADO.Hay_DiscrepanciaRamEeprom = Estado_SINO.Indeterminado
            S310_ESTADO.Hay_SlotExpansion = Estado_SINO.Indeterminado
            S310_ESTADO.Hay_parametroRamModificado = Estado_SINO.Indeterminado
        End Try

    End Sub

    ''' <summary>
    ''' Decodes the TRJSTAT reply into S310_EstadoTRJ with the same strip-to-"H" and hex-check steps
    ''' as S310_Stat. It uses a 30-character string so that positions up to 22 exist. Only positions
    ''' 2, 16 to 19, 21 and 22 are copied, and a 1 bit means SI for each. Empty, non-hex or failing
    ''' replies mark all seven fields Indeterminado.
    ''' </summary>
    Public Sub S310_TRJSTAT()
        Try
            Dim ret As String = ""

            ret = EnviarTramaStr_EsperarRespuesta("TRJSTAT", 20)
            ret = LimpiarRespuesta(ret, "TRJSTAT")


            If ret.Length > 0 Then
                ret = Mid(ret, InStr(ret, "H") + 1) 're hay que cambiar la hex to bin si viene otro formato
                If ret.Length > 0 AndAlso Is_hex(ret) Then
                    ' Example: hex "10000" is 2^16, so after reversing, position 16 is "1" and
                    ' MotionTaskActivo becomes SI.
                    Dim binario As String = Number2BinaryString(ret, 16, 30, True)

                    'BIT 2
                    If binario(2) = "1" Then
                        S310_EstadoTRJ.MotionFinished = Estado_SINO.SI
                    Else
                        S310_EstadoTRJ.MotionFinished = Estado_SINO.NO
                    End If
                    'BIT 16
                    If binario(16) = "1" Then
                        S310_EstadoTRJ.MotionTaskActivo = Estado_SINO.SI
                    Else
                        S310_EstadoTRJ.MotionTaskActivo = Estado_SINO.NO
                    End If
                    'BIT 17
                    If binario(17) = "1" Then
                        S310_EstadoTRJ.ReferencePointSet = Estado_SINO.SI
                    Else
                        S310_EstadoTRJ.ReferencePointSet = Estado_SINO.NO
                    End If
                    'BIT18
                    If binario(18) = "1" Then
                        S310_EstadoTRJ.HomePosition = Estado_SINO.SI
                    Else
                        S310_EstadoTRJ.HomePosition = Estado_SINO.NO
                    End If
                    'bit19
                    If binario(19) = "1" Then
                        S310_EstadoTRJ.InPosition = Estado_SINO.SI
                    Else
                        S310_EstadoTRJ.InPosition = Estado_SINO.NO
                    End If
                    'bit 21
                    If binario(21) = "1" Then
                        S310_EstadoTRJ.HomeMovingActivate = Estado_SINO.SI
                    Else
                        S310_EstadoTRJ.HomeMovingActivate = Estado_SINO.NO
                    End If
                    'bit22
                    If binario(22) = "1" Then
                        S310_EstadoTRJ.JogMoveActive = Estado_SINO.SI
                    Else
                        S310_EstadoTRJ.JogMoveActive = Estado_SINO.NO
                    End If


                Else
                    ' Same jump as in S310_Stat: a non-hex value lands on the Indeterminado
                    ' assignments below.
                    GoTo errorformato
                End If
            Else
errorformato:
                S310_EstadoTRJ.MotionFinished = Estado_SINO.Indeterminado
                S310_EstadoTRJ.MotionTaskActivo = Estado_SINO.Indeterminado
                S310_EstadoTRJ.ReferencePointSet = Estado_SINO.Indeterminado
                S310_EstadoTRJ.HomePosition = Estado_SINO.Indeterminado
                S310_EstadoTRJ.InPosition = Estado_SINO.Indeterminado
                S310_EstadoTRJ.HomeMovingActivate = Estado_SINO.Indeterminado
                S310_EstadoTRJ.JogMoveActive = Estado_SINO.Indeterminado
            End If

        Catch ex As Exception
            frmMain.Debug("Error al leer el estado: " & Err().Description)

            S310_EstadoTRJ.MotionFinished = Estado_SINO.Indeterminado
            S310_EstadoTRJ.MotionTaskActivo = Estado_SINO.Indeterminado
            S310_EstadoTRJ.ReferencePointSet = Estado_SINO.Indeterminado
            S310_EstadoTRJ.HomePosition = Estado_SINO.Indeterminado
            S310_EstadoTRJ.InPosition = Estado_SINO.Indeterminado
            S310_EstadoTRJ.HomeMovingActivate = Estado_SINO.Indeterminado
            S310_EstadoTRJ.JogMoveActive = Estado_SINO.Indeterminado
        End Try

    End Sub


    ''' <summary>
    ''' Returns True when the text parses as a VB hex literal once "&amp;h" is prefixed. Example:
    ''' "0A3F" gives True and "G1" gives False. No return type is declared, so the result is an
    ''' Object holding a Boolean.
    ''' </summary>
    Public Function Is_hex(str_hex As Object)
        Return IsNumeric("&h" & str_hex)
    End Function


    ''' <summary>
    ''' Decodes the STATUS reply, a space-separated list of hex words, into the nine status fields
    ''' of S310_ESTADO. Word 0 supplies Hw_enable, Sw_enable and Amplificador_ready, and word 4
    ''' supplies the six motion fields. With fewer than five words the motion fields become
    ''' Indeterminado. An empty reply or an exception marks all nine fields Indeterminado.
    ''' </summary>
    Public Sub S310_Status()
        Dim ret As String = ""
        Try
            ret = EnviarTramaStr_EsperarRespuesta("STATUS", 20)

            If ret.Length > 0 Then
                ret = LimpiarRespuesta(ret, "STATUS")
                ' Removes every "H", not only a prefix, so the words below are plain hex digits.
                ret = ret.Replace("H", "")
                ' Splits on single spaces, so two spaces in a row produce an empty word and shift
                ' every later position by one.
                Dim datos_ret() As String = Split(ret, " ")
                ' If word 0 is not hex, Number2BinaryString returns "0" and reading position 1
                ' throws into the Catch. As in S310_Stat, bits 0, 1 and 3 of word 0 are read
                ' inverted: a 0 bit means SI.
                If datos_ret.Length >= 1 Then
                    'Primera parte
                    Dim binario_A As String = Number2BinaryString(datos_ret(0), 16, 16, True)
                    'BIT 0
                    If binario_A(0) = "0" Then
                        S310_ESTADO.Hw_enable = Estado_SINO.SI
                    Else
                        S310_ESTADO.Hw_enable = Estado_SINO.NO
                    End If
                    'BIT 1
                    If binario_A(1) = "0" Then
                        S310_ESTADO.Sw_enable = Estado_SINO.SI
                    Else
                        S310_ESTADO.Sw_enable = Estado_SINO.NO
                    End If
                    'SALTAMOS el bit 2
                    'BIT 3
                    If binario_A(3) = "0" Then
                        S310_ESTADO.Amplificador_ready = Estado_SINO.SI
                    Else
                        S310_ESTADO.Amplificador_ready = Estado_SINO.NO
                    End If
                Else
                    S310_ESTADO.Hw_enable = Estado_SINO.Indeterminado
                    S310_ESTADO.Sw_enable = Estado_SINO.Indeterminado
                    S310_ESTADO.Amplificador_ready = Estado_SINO.Indeterminado
                End If

                ' Position 0 of word 4's reversed string is bit 16, so position n is bit 16+n, and
                ' position 4 (bit 20) is not read. Example: word 4 "0005" sets positions 0 and 2,
                ' making Movimiento_activado and Home_position SI.
                If datos_ret.Length >= 5 Then
                    'segunda parte
                    Dim binario_B As String = Number2BinaryString(datos_ret(4), 16, 16, True)
                    'bit 16
                    If binario_B(0) = "1" Then
                        S310_ESTADO.Movimiento_activado = Estado_SINO.SI
                    Else
                        S310_ESTADO.Movimiento_activado = Estado_SINO.NO
                    End If
                    'bit 17
                    If binario_B(1) = "1" Then
                        S310_ESTADO.Referencia_set = Estado_SINO.SI
                    Else
                        S310_ESTADO.Referencia_set = Estado_SINO.NO
                    End If
                    ' bit 18
                    If binario_B(2) = "1" Then
                        S310_ESTADO.Home_position = Estado_SINO.SI
                    Else
                        S310_ESTADO.Home_position = Estado_SINO.NO
                    End If
                    ' bit 19
                    If binario_B(3) = "1" Then
                        S310_ESTADO.Signal_Position = Estado_SINO.SI
                    Else
                        S310_ESTADO.Signal_Position = Estado_SINO.NO
                    End If
                    ' bit 21
                    If binario_B(5) = "1" Then
                        S310_ESTADO.Homing_progress = Estado_SINO.SI
                    Else
                        S310_ESTADO.Homing_progress = Estado_SINO.NO
                    End If
                    ' bit 22
                    If binario_B(6) = "1" Then
                        S310_ESTADO.Jog_mode = Estado_SINO.SI
                    Else
                        S310_ESTADO.Jog_mode = Estado_SINO.NO
                    End If
                Else

                    S310_ESTADO.Movimiento_activado = Estado_SINO.Indeterminado
                    S310_ESTADO.Referencia_set = Estado_SINO.Indeterminado

                    S310_ESTADO.Home_position = Estado_SINO.Indeterminado
                    S310_ESTADO.Signal_Position = Estado_SINO.Indeterminado
                    S310_ESTADO.Homing_progress = Estado_SINO.Indeterminado
                    S310_ESTADO.Jog_mode = Estado_SINO.Indeterminado

                End If
            Else
                S310_ESTADO.Hw_enable = Estado_SINO.Indeterminado
                S310_ESTADO.Sw_enable = Estado_SINO.Indeterminado
                S310_ESTADO.Amplificador_ready = Estado_SINO.Indeterminado

                S310_ESTADO.Movimiento_activado = Estado_SINO.Indeterminado
                S310_ESTADO.Referencia_set = Estado_SINO.Indeterminado

                S310_ESTADO.Home_position = Estado_SINO.Indeterminado
                S310_ESTADO.Signal_Position = Estado_SINO.Indeterminado
                S310_ESTADO.Homing_progress = Estado_SINO.Indeterminado
                S310_ESTADO.Jog_mode = Estado_SINO.Indeterminado
            End If
        Catch ex As Exception
            ' The raw reply is put in front of the debug message so the text that failed to parse
            ' can be seen.
            frmMain.Debug(ret & ". Error al leer status: " & Err().Description)

            S310_ESTADO.Hw_enable = Estado_SINO.Indeterminado
            S310_ESTADO.Sw_enable = Estado_SINO.Indeterminado
            S310_ESTADO.Amplificador_ready = Estado_SINO.Indeterminado
            S310_ESTADO.Movimiento_activado = Estado_SINO.Indeterminado
            S310_ESTADO.Referencia_set = Estado_SINO.Indeterminado
            S310_ESTADO.Home_position = Estado_SINO.Indeterminado
            S310_ESTADO.Signal_Position = Estado_SINO.Indeterminado
            S310_ESTADO.Homing_progress = Estado_SINO.Indeterminado
            S310_ESTADO.Jog_mode = Estado_SINO.Indeterminado
        End Try
    End Sub

    ''' <summary>
    ''' Reads the STATIO reply as space-separated tokens and maps the first seven onto EstadosIO in
    ''' declaration order; tokens past the seventh are ignored. Returns True whenever no exception
    ''' occurs, even when every field ended up Indeterminado. Returns False only when an exception
    ''' was caught.
    ''' </summary>
    Public Function S310_ActualizarEstadoIO() As Boolean
        Try
            Dim ret As String = ""

            ret = EnviarTramaStr_EsperarRespuesta("STATIO", 20)

            If ret.Length > 0 Then
                ret = LimpiarRespuesta(ret, "STATIO")

                ' Example: "1 0 0 0 1 0 1" sets IN1, ENABLE and OUT2 to Activado and the other
                ' four to Desactivado.
                Dim datos_tmp() As String = Split(ret, " ") 'respuesta  16 0 0 0 1 0  1
                ' Fewer than seven tokens cannot be matched to the fields, so all seven become
                ' Indeterminado.
                If datos_tmp.Length >= 7 Then

                    ' Only the exact strings "1" and "0" count. Any other token, such as an empty
                    ' one from a double space, makes just that field Indeterminado.
                    If datos_tmp(0) = "1" Then
                        EstadosIO.IN1 = Estado_Activo.Activado
                    ElseIf datos_tmp(0) = "0" Then
                        EstadosIO.IN1 = Estado_Activo.Desactivado
                    Else
                        EstadosIO.IN1 = Estado_Activo.Indeterminado
                    End If
                    If datos_tmp(1) = "1" Then
                        EstadosIO.IN2 = Estado_Activo.Activado
                    ElseIf datos_tmp(1) = "0" Then
                        EstadosIO.IN2 = Estado_Activo.Desactivado
                    Else
                        EstadosIO.IN2 = Estado_Activo.Indeterminado
                    End If
                    If datos_tmp(2) = "1" Then
                        EstadosIO.IN3 = Estado_Activo.Activado
                    ElseIf datos_tmp(2) = "0" Then
                        EstadosIO.IN3 = Estado_Activo.Desactivado
                    Else
                        EstadosIO.IN3 = Estado_Activo.Indeterminado
                    End If
                    If datos_tmp(3) = "1" Then
                        EstadosIO.IN4 = Estado_Activo.Activado
                    ElseIf datos_tmp(3) = "0" Then
                        EstadosIO.IN4 = Estado_Activo.Desactivado
                    Else
                        EstadosIO.IN4 = Estado_Activo.Indeterminado
                    End If
                    If datos_tmp(4) = "1" Then
                        EstadosIO.ENABLE = Estado_Activo.Activado
                    ElseIf datos_tmp(4) = "0" Then
                        EstadosIO.ENABLE = Estado_Activo.Desactivado
                    Else
                        EstadosIO.ENABLE = Estado_Activo.Indeterminado
                    End If
                    If datos_tmp(5) = "1" Then
                        EstadosIO.OUT1 = Estado_Activo.Activado
                    ElseIf datos_tmp(5) = "0" Then
                        EstadosIO.OUT1 = Estado_Activo.Desactivado
                    Else
                        EstadosIO.OUT1 = Estado_Activo.Indeterminado
                    End If
                    If datos_tmp(6) = "1" Then
                        EstadosIO.OUT2 = Estado_Activo.Activado
                    ElseIf datos_tmp(6) = "0" Then
                        EstadosIO.OUT2 = Estado_Activo.Desactivado
                    Else
                        EstadosIO.OUT2 = Estado_Activo.Indeterminado
                    End If

                Else
                    EstadosIO.IN1 = Estado_Activo.Indeterminado
                    EstadosIO.IN2 = Estado_Activo.Indeterminado
                    EstadosIO.IN3 = Estado_Activo.Indeterminado
                    EstadosIO.IN4 = Estado_Activo.Indeterminado
                    EstadosIO.ENABLE = Estado_Activo.Indeterminado
                    EstadosIO.OUT1 = Estado_Activo.Indeterminado
                    EstadosIO.OUT2 = Estado_Activo.Indeterminado

                End If

            Else
                EstadosIO.IN1 = Estado_Activo.Indeterminado
                EstadosIO.IN2 = Estado_Activo.Indeterminado
                EstadosIO.IN3 = Estado_Activo.Indeterminado
                EstadosIO.IN4 = Estado_Activo.Indeterminado
                EstadosIO.ENABLE = Estado_Activo.Indeterminado
                EstadosIO.OUT1 = Estado_Activo.Indeterminado
                EstadosIO.OUT2 = Estado_Activo.Indeterminado

            End If
            Return True
        Catch ex As Exception
            EstadosIO.IN1 = Estado_Activo.Indeterminado
            EstadosIO.IN2 = Estado_Activo.Indeterminado
            EstadosIO.IN3 = Estado_Activo.Indeterminado
            EstadosIO.IN4 = Estado_Activo.Indeterminado
            EstadosIO.ENABLE = Estado_Activo.Indeterminado
            EstadosIO.OUT1 = Estado_Activo.Indeterminado
            EstadosIO.OUT2 = Estado_Activo.Indeterminado

            Console.WriteLine("Error al actualizar el estado IO: " & Err().Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Queries V and returns the value as a Decimal. Returns -1 for no reply, a non-numeric reply
    ''' or an exception, so a real reading of -1 cannot be told apart from a failure.
    ''' </summary>
    Public Function S310_VelocidadActual() As Decimal
        Try
            Dim ret As String = ""

            ret = EnviarTramaStr_EsperarRespuesta("V", 10)

            If ret.Length > 0 Then
                ' Every "V" in the reply is removed, not only the echoed command.
                ret = LimpiarRespuesta(ret, "V")
                ' IsNumeric and CDec parse with the current culture. Under a comma-decimal
                ' culture, "12.5" becomes "12,5" here and parses as 12.5.
                ret = ret.Replace(".", ",")
                If IsNumeric(ret) Then
                    Return CDec(ret)
                Else
                    Return -1
                End If
            Else
                Return -1
            End If

        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Starts a homing move. It resets mvarStopMesa, sets speed and ramps from the form sliders,
    ''' sets the reference type, then sends MH. Any exception is swallowed, so the caller gets no
    ''' sign that the move did not start.
    ''' </summary>
    Public Sub S310_Mover_a_Home()

        Try
            mvarStopMesa = False
            EnviarTramaStr_EsperarRespuesta("VREF " & frmMain.sldVelocidad.Value, 10)
            ' ACCR and DECR are written without waiting, so any reply they produce is gone once
            ' the next command is sent.
            EnviarTramaStr("ACCR " & frmMain.sldSegundosRampas.Value)
            EnviarTramaStr("DECR " & frmMain.sldSegundosRampas.Value)
            'Sensor índice
            EnviarTramaStr_EsperarRespuesta("DREF 34", 10)
            EnviarTramaStr_EsperarRespuesta("MH", 10)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes NREF with the given value, reads it back with a bare NREF query, and returns True
    ''' only if the cleaned reply equals tipo_posicion. The String-to-Byte comparison is numeric
    ''' under late binding, so "1" equals 1. A non-numeric or empty reply raises a cast error, which
    ''' the Catch turns into False.
    ''' </summary>
    Public Function S310_SetReferenciaHome(tipo_posicion As Byte) As Boolean
        Try
            EnviarTramaStr_EsperarRespuesta("NREF " & tipo_posicion, 20)
            If LimpiarRespuesta(EnviarTramaStr_EsperarRespuesta("NREF", 10), "NREF") = tipo_posicion Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Reads the feedback position with PFB and returns it divided by 1000. Returns 0 for an exact
    ''' 360 after scaling, and -1 after repeated bad readings. Scaled readings above 360,
    ''' non-numeric replies, and jumps of more than 3000 raw units from the last stored reading all
    ''' cause a reread through the leer label. In debug mode it returns a random value from 0 up to,
    ''' but not including, 360 without touching the port.
    ''' </summary>
    Public Function S310_PosicionActualMesa() As Decimal
        Try
            Dim ret As String = ""
            ' LecturasFallidas and posold are Static, so they keep their values between calls.
            ' posold starts at 0, so the first reading after start-up is more than 3000 away from it
            ' (e.g. 90000) and is read a second time before 90 is returned.
            Static LecturasFallidas As Integer = 0
            Static posold As Decimal

            If frmMain.MODODEBUG Then
                Return 360 * Rnd()
            End If
leer:
            ' Each pass costs a 15 ms wait plus retries. LecturasFallidas counts all three kinds
            ' of bad reading together against the same limit.
            ret = EnviarTramaStr_EsperarRespuesta("PFB", 15)
            ret = LimpiarRespuesta(ret, "PFB")
            If IsNumeric(ret) Then
                ' Example: raw 365000 scales to 365, which is out of range. With the counter
                ' starting at 0, three such readings in a row bring it to 3, and the call returns
                ' -1.
                If CDec(CDbl(ret) / 1000) > 360 Then
                    'Fuera de rango
                    LecturasFallidas = LecturasFallidas + 1
                    If LecturasFallidas < 3 Then
                        GoTo leer
                    Else
                        'Llevamos 3 intentos erroneos, nos rendimos
                        LecturasFallidas = 0
                        Return -1
                    End If
                ElseIf CDec(CDbl(ret) / 1000) = 360 Then
                    'No se han realizado acciones y estamos en la posicion de cero. Dejamos seguir
                    LecturasFallidas = 0
                    ' An exact 360 is returned as 0 and stored as posold 0, so the next reading is
                    ' compared against 0.
                    posold = 0
                    Return 0
                ElseIf Math.Abs(CDbl(ret) - posold) > 3000 Then
                    'Cambio muy grande, posiblemente error de lectura: guardamos pero aumentamos el contador
                    posold = CDec(ret)
                    LecturasFallidas = LecturasFallidas + 1
                    GoTo leer
                Else
                    'Valor bueno devolvemos y salimos
                    LecturasFallidas = 0
                    posold = CDec(ret)
                    ' Example: with 45000 stored, a reading of 45500 differs by only 500 and
                    ' returns 45.5.
                    Return CDbl(ret) / 1000
                End If
            Else
                LecturasFallidas = LecturasFallidas + 1
                If LecturasFallidas < 3 Then
                    GoTo leer
                Else
                    ' Every return except the Catch resets the counter, so a call normally starts
                    ' with it at 0.
                    LecturasFallidas = 0
                    Return -1
                End If
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Sends an absolute positioning task. The target is multiplied by 1000, rounded to a whole
    ''' number and written into motion task 0 with ORDER, then MOVE 0 starts it. velocidad and rampa
    ''' must both be above zero; otherwise a message is shown and False returned without sending
    ''' anything. True means the commands were sent, not that the amplifier accepted them. No return
    ''' type is declared, so the result is an Object holding a Boolean.
    ''' </summary>
    Public Function S310_Posicionar_With_Task_Absoluto(pos_destino As Decimal, velocidad As Integer, rampa As Integer, Optional nexttask As Integer = 0)
        Try
            If velocidad > 0 And rampa > 0 Then
                'Definimos los valores con los que estamos trabajando
                'como unidad hay que dejar-la en milésimas de pulgada

                Dim opmode As String = "8192" '4096 relativo 8192 absoluto

                ' CInt rounds half to even, so 12.3445 gives 12344.5, which becomes 12344. A
                ' product beyond the Integer range throws OverflowException, and the Catch returns
                ' False.
                Dim distancia As String = CInt((pos_destino * 1000)) ' milésimas de pulgada --> pasos del posicionador

                ' The stop flag is cleared before the move is commanded, so an earlier stop
                ' request does not block this move.
                mvarStopMesa = False
                EnviarTramaStr_EsperarRespuesta("OPMODE 8", 10)
                ' ORDER fields are positional: rampa fills two consecutive fields and nexttask
                ' follows the "-1". Moving any value changes how the amplifier reads it.
                EnviarTramaStr_EsperarRespuesta("ORDER 0 " & distancia & " " & velocidad & " " & opmode & " " & rampa & " " & rampa & " 0 -1 " & nexttask & " 0", 50)
                EnviarTramaStr_EsperarRespuesta("MOVE 0", 10)
            Else
                MessageBox.Show(frmMain, "Para activar el movimiento debe seleccionar una velocidad y una rampa de des/aceleración superior a cero", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Relative counterpart of the absolute task: the same checks and the same OPMODE, ORDER and
    ''' MOVE sequence, with a different opmode value and a signed distance. Retroceder negates the
    ''' displacement before scaling, so 2.5 with Retroceder is sent as -2500. No return type is
    ''' declared here either, so the result is an Object holding a Boolean.
    ''' </summary>
    Public Function S310_Posicionar_With_Task_Relativo(desplazamiento As Decimal, velocidad As Integer, Tipomov As Tipo_Movimiento, rampa As Integer, Optional nexttask As Integer = 0)
        Try
            If velocidad > 0 And rampa > 0 Then
                'Definimos los valores con los que estamos trabajando
                'como unidad hay que dejar-la en milésimas de pulgada

                Dim opmode As String = "8195"

                If Tipomov = Tipo_Movimiento.Retroceder Then
                    desplazamiento = desplazamiento * -1
                End If

                ' Same half-to-even rounding and overflow behaviour as in the absolute version.
                Dim distancia As String = CInt((desplazamiento * 1000)) ' milésimas de pulgada --> pasos del posicionador

                mvarStopMesa = False
                EnviarTramaStr_EsperarRespuesta("OPMODE 8", 10)
                EnviarTramaStr_EsperarRespuesta("ORDER 0 " & distancia & " " & velocidad & " " & opmode & " " & rampa & " " & rampa & " 0 -1 " & nexttask & " 0", 50)
                EnviarTramaStr_EsperarRespuesta("MOVE 0", 10)
            Else
                ' Unlike the absolute version, this message box is shown without an owner window.
                MessageBox.Show("Debe seleccionar una velocidad y una rampa de des/aceleración superior a cero", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
