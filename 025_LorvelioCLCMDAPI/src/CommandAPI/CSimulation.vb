Option Strict On
Option Explicit On

Imports Lorvelio.Interop.LCMDAPI
Imports System.Threading

Namespace CommandAPI

    ''' <summary>このクラスは、表示位置を設定するために使用します。</summary>
    Public Class CSimulation
        Inherits CBase

        ' objLock is used to serialize threads so that only one command is execute at a time
        Private Shared m_objLock As Object = New Object()


        ''' <summary>
        ''' The shared lock is created once with the class, so commands from every CSimulation
        ''' instance go to the controller one at a time. CSpec keeps its own separate lock, so a
        ''' CSpec call is not serialized against these.
        ''' </summary>
        Public Sub New()
            MyBase.New(CSIMULATION_CLASS_ID, "CSimulation")
        End Sub

        ''' <summary>
        ''' strLoggingName is only passed on to CBase.
        ''' </summary>
        Public Sub New(ByVal strLoggingName As String)
            MyBase.New(CSIMULATION_CLASS_ID, "CSimulation", strLoggingName)
        End Sub

#Region " Functions for executing commands "

        Public Sub SelectGraphLineAnimate()
            Dim strFunctionName As String = "SelectGraphLineAnimate"
            ' Each method owns a block of ten error codes. The base value goes to
            ' AllExceptionHandler, and base+1, base+2 and so on go to CheckErrorCode, one per
            ' controller call. Here that gives 3000 and 3001. A new method needs an unused block,
            ' such as 3100.
            Dim lErrorCodeOffset As Integer = 3000
            Dim strAfterCommandExecution As String    ' The second part of the argument list
            Dim intReturn As Integer       ' A return code from the LCM command
            Dim blnErrorOccured As Boolean = False

            ' This starts as Nothing. VB's & operator treats Nothing as an empty string, so after
            ' the two appends below it reads "() - " for methods that take no arguments.
            Dim strCallingPartOfLogMessage As String    ' The calling part of the logging message

            Try

                ' NOTE : The lock statement takes out a mutual exclusion lock for an object, 
                ' executes a statement, and then releases the lock. While a lock is in 
                ' effect, the thread that owns the lock can again get and release the lock. 
                ' Any other thread is blocked from executing in any code protected by the 
                ' lock until the lock is released.
                SyncLock (m_objLock)

                    ' Constructing the first part of the log string
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & "("
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & ") - "

                    ' Constructing the second part of the log string
                    strAfterCommandExecution = String.Format("{0}", "select graph line animate")

                    ' Only the integer return code is examined. It is reported under 3001 together
                    ' with the text built above.
                    intReturn = m_objCommand.GraphLineAnimSelect()

                    ' Check to see if the command has worked successfully
                    CheckErrorCode(intReturn, lErrorCodeOffset + 1, strAfterCommandExecution)

                End SyncLock


            Catch oException As Exception

                blnErrorOccured = True
                ' SyncLock has already released the lock when this Catch runs, so exception
                ' handling and logging happen outside the serialized section.
                AllExceptionHandler(strFunctionName, strCallingPartOfLogMessage, oException, lErrorCodeOffset)

            Finally

                ' This call sits in Finally so that one log entry is written on both success and
                ' failure, and blnErrorOccured tells the two apart. The same log type is used
                ' whichever way the method ends.
                LogMessage(strFunctionName, strCallingPartOfLogMessage, ApiLog.loggingRequestType.LOG_METHOD_BEGIN, blnErrorOccured)

            End Try

        End Sub


        ''' <summary>このメソッドは、表示するグラフを２Ｄまたは３Ｄに選択します。</summary>
        ''' 
        ''' <remarks>このメソッドは、表示するグラフを２Ｄまたは３Ｄに選択します。<para>【機能説明】</para>
        ''' <para>NCL言語のSelect23DTypeに相当する動作を行います。</para>
        ''' <para> １）２Ｄグラフ⇔３Ｄグラフを操作手順に準じて、行います。</para>
        ''' <para></para>
        ''' <para>【制限事項】移動開始前にグラフデータを削除する必要はありません。（本関数で自動的に行われます。）</para>
        ''' </remarks>
        Public Sub Select2D3DGraph()
            Dim strFunctionName As String = "Select2D3DGraph"
            ' This block uses 3010 for exceptions and 3011 for the controller return code.
            Dim lErrorCodeOffset As Integer = 3010
            Dim strAfterCommandExecution As String    ' The second part of the argument list
            Dim intReturn As Integer       ' A return code from the LCM command
            Dim blnErrorOccured As Boolean = False

            Dim strCallingPartOfLogMessage As String    ' The calling part of the logging message

            Try

                ' NOTE : The lock statement takes out a mutual exclusion lock for an object, 
                ' executes a statement, and then releases the lock. While a lock is in 
                ' effect, the thread that owns the lock can again get and release the lock. 
                ' Any other thread is blocked from executing in any code protected by the 
                ' lock until the lock is released.
                SyncLock (m_objLock)

                    ' Constructing the first part of the log string
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & "("
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & ") - "

                    ' Constructing the second part of the log string
                    strAfterCommandExecution = String.Format("{0}", "select 2D/3D graph")

                    intReturn = m_objCommand.Graph2D3DSelect()

                    ' Check to see if the command has worked successfully
                    CheckErrorCode(intReturn, lErrorCodeOffset + 1, strAfterCommandExecution)

                End SyncLock


            Catch oException As Exception

                blnErrorOccured = True
                AllExceptionHandler(strFunctionName, strCallingPartOfLogMessage, oException, lErrorCodeOffset)

            Finally

                LogMessage(strFunctionName, strCallingPartOfLogMessage, ApiLog.loggingRequestType.LOG_METHOD_BEGIN, blnErrorOccured)

            End Try

        End Sub

        ''' <summary>このメソッドは、グラフワークを削除します。</summary>
        ''' 
        ''' <remarks>このメソッドは、グラフワークを削除します。<para>【機能説明】</para>
        ''' <para>NCL言語のwork_drawingに相当する動作を行います。</para>
        ''' <para> １）NCL言語のwork_drawingでパラメータ（FILE_DELETE）を指定した時の動作を行います</para>
        ''' <para>    。</para>
        ''' <para>    </para>
        ''' <para>    ※ NCL言語のwork_drawingで行っている下記動作については、DrawingFlag.aspで行って下さい。</para>
        ''' <para>    ・ グラフエリアデータの消去 ・ グラフ表示フラグ１、２、５、６、７、９、１０、１１ＯＦＦ処理 ・ グラフ表示フラグ３のシャドー、寸法メモリをＯＦＦ ・　寸法を描画</para>
        ''' <para>     フラグをＯＦＦ ・ エアーカット描画フラグをＯＦＦ ・　グラフアニメーション表示フラグＯＮ設定 ・ グラフ指示種類フラグをＶＩＥＷ設定 ・ Ｚ軸なし指定ＯＦＦ設定 ・回転角初期化 ・移動量初期化　　　　　　</para>
        ''' <para>　　　</para>
        ''' <para></para>
        ''' <para>【制限事項】</para>
        ''' </remarks>
        Public Sub DeleteGraphWork()
            Dim strFunctionName As String = "DeleteGraphWork"
            ' This block uses 3020 for exceptions and 3021 for the controller return code.
            Dim lErrorCodeOffset As Integer = 3020
            Dim strAfterCommandExecution As String    ' The second part of the argument list
            Dim intReturn As Integer       ' A return code from the LCM command
            Dim blnErrorOccured As Boolean = False

            Dim strCallingPartOfLogMessage As String    ' The calling part of the logging message

            Try

                ' NOTE : The lock statement takes out a mutual exclusion lock for an object, 
                ' executes a statement, and then releases the lock. While a lock is in 
                ' effect, the thread that owns the lock can again get and release the lock. 
                ' Any other thread is blocked from executing in any code protected by the 
                ' lock until the lock is released.
                SyncLock (m_objLock)

                    ' Constructing the first part of the log string
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & "("
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & ") - "

                    ' Constructing the second part of the log string
                    strAfterCommandExecution = String.Format("{0}", "delete graph work")

                    intReturn = m_objCommand.GraphWorkDelete()

                    ' Check to see if the command has worked successfully
                    CheckErrorCode(intReturn, lErrorCodeOffset + 1, strAfterCommandExecution)

                End SyncLock


            Catch oException As Exception

                blnErrorOccured = True
                AllExceptionHandler(strFunctionName, strCallingPartOfLogMessage, oException, lErrorCodeOffset)

            Finally

                LogMessage(strFunctionName, strCallingPartOfLogMessage, ApiLog.loggingRequestType.LOG_METHOD_BEGIN, blnErrorOccured)

            End Try

        End Sub

        ''' <summary>このメソッドは、グラフワーク開始メソッドです。</summary>
        ''' 
        ''' <remarks>このメソッドは、グラフワーク開始メソッドです。<para>【機能説明】</para>
        ''' <para>１．work_drawing(ワークステータス）でＥＸＥＣを指定した時にＰＬＣ内部のワークステータス</para>
        ''' <para>（設定ワークNo）をクリアします。</para>
        ''' <para></para>
        ''' <para>【制限事項】</para>
        ''' </remarks>
        Public Sub StartGraphWork()
            Dim strFunctionName As String = "StartGraphWork"
            ' This block uses 3030 for exceptions and 3031 for the controller return code.
            Dim lErrorCodeOffset As Integer = 3030
            Dim strAfterCommandExecution As String    ' The second part of the argument list
            Dim intReturn As Integer       ' A return code from the LCM command
            Dim blnErrorOccured As Boolean = False

            Dim strCallingPartOfLogMessage As String    ' The calling part of the logging message

            Try

                ' NOTE : The lock statement takes out a mutual exclusion lock for an object, 
                ' executes a statement, and then releases the lock. While a lock is in 
                ' effect, the thread that owns the lock can again get and release the lock. 
                ' Any other thread is blocked from executing in any code protected by the 
                ' lock until the lock is released.
                SyncLock (m_objLock)

                    ' Constructing the first part of the log string
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & "("
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & ") - "

                    ' Constructing the second part of the log string
                    strAfterCommandExecution = String.Format("{0}", "start graph work")

                    intReturn = m_objCommand.GraphWorkStart()

                    ' Check to see if the command has worked successfully
                    CheckErrorCode(intReturn, lErrorCodeOffset + 1, strAfterCommandExecution)

                End SyncLock


            Catch oException As Exception

                blnErrorOccured = True
                AllExceptionHandler(strFunctionName, strCallingPartOfLogMessage, oException, lErrorCodeOffset)

            Finally

                LogMessage(strFunctionName, strCallingPartOfLogMessage, ApiLog.loggingRequestType.LOG_METHOD_BEGIN, blnErrorOccured)

            End Try

        End Sub

        ''' <summary>このメソッドは、リアル３Ｄ求解モードを切り替えます。</summary>
        ''' 
        ''' <remarks>このメソッドは、リアル３Ｄ求解モードを切り替えます。<para>【機能説明】</para>
        ''' <para>切り替えを行います。</para>
        ''' <para> １）０→１、１→０の切り替えを行います。</para>
        ''' <para></para>
        ''' <para>【制限事項】なし。</para>
        ''' </remarks>
        Public Sub ChangeReal3DSpindleMode()
            Dim strFunctionName As String = "ChangeReal3DSpindleMode"
            ' This block uses 3040 for exceptions and 3041 for the controller return code.
            Dim lErrorCodeOffset As Integer = 3040
            Dim strAfterCommandExecution As String    ' The second part of the argument list
            Dim intReturn As Integer       ' A return code from the LCM command
            Dim blnErrorOccured As Boolean = False

            Dim strCallingPartOfLogMessage As String    ' The calling part of the logging message

            Try

                ' NOTE : The lock statement takes out a mutual exclusion lock for an object, 
                ' executes a statement, and then releases the lock. While a lock is in 
                ' effect, the thread that owns the lock can again get and release the lock. 
                ' Any other thread is blocked from executing in any code protected by the 
                ' lock until the lock is released.
                SyncLock (m_objLock)

                    ' Constructing the first part of the log string
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & "("
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & ") - "

                    ' Constructing the second part of the log string
                    strAfterCommandExecution = String.Format("{0}", "change real 3D spindle mode")

                    intReturn = m_objCommand.Real3DSpindleModeChange()

                    ' Check to see if the command has worked successfully
                    CheckErrorCode(intReturn, lErrorCodeOffset + 1, strAfterCommandExecution)

                End SyncLock


            Catch oException As Exception

                blnErrorOccured = True
                AllExceptionHandler(strFunctionName, strCallingPartOfLogMessage, oException, lErrorCodeOffset)

            Finally

                LogMessage(strFunctionName, strCallingPartOfLogMessage, ApiLog.loggingRequestType.LOG_METHOD_BEGIN, blnErrorOccured)

            End Try

        End Sub
        ''' <summary>このメソッドは、グラフ表示を自動スケールに選択します。</summary>
        ''' 
        ''' <remarks>このメソッドは、グラフ表示を自動スケールに選択します。<para>【機能説明】</para>
        ''' <para>NCL言語のSaiseUiCheckTypeに相当する動作を行います。</para>
        ''' <para></para>
        ''' <para>各スケール選択時毎に異なるグラフを保持していますのでグラフ種類の選択等はスケール毎に記憶されます。</para>
        ''' <para></para>
        ''' <para>【制限事項】 自動スケール表示は、グラフ描画中に行わなければなりません。 グラフ描画でない場合は、</para>
        ''' <para>    有効にはなりません。但し、エラーにはなりません。</para>
        ''' </remarks>
        Public Sub AutoScaleAnimate()
            Dim strFunctionName As String = "AutoScaleAnimate"
            ' This block uses 3050 for exceptions and 3051 for the controller return code.
            Dim lErrorCodeOffset As Integer = 3050
            Dim strAfterCommandExecution As String    ' The second part of the argument list
            Dim intReturn As Integer       ' A return code from the LCM command
            Dim blnErrorOccured As Boolean = False

            Dim strCallingPartOfLogMessage As String    ' The calling part of the logging message

            Try

                ' NOTE : The lock statement takes out a mutual exclusion lock for an object, 
                ' executes a statement, and then releases the lock. While a lock is in 
                ' effect, the thread that owns the lock can again get and release the lock. 
                ' Any other thread is blocked from executing in any code protected by the 
                ' lock until the lock is released.
                SyncLock (m_objLock)

                    ' Constructing the first part of the log string
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & "("
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & ") - "

                    ' Constructing the second part of the log string
                    strAfterCommandExecution = String.Format("{0}", "auto scale animate")

                    intReturn = m_objCommand.AnimAutoScale()

                    ' Check to see if the command has worked successfully
                    CheckErrorCode(intReturn, lErrorCodeOffset + 1, strAfterCommandExecution)

                End SyncLock


            Catch oException As Exception

                blnErrorOccured = True
                AllExceptionHandler(strFunctionName, strCallingPartOfLogMessage, oException, lErrorCodeOffset)

            Finally

                LogMessage(strFunctionName, strCallingPartOfLogMessage, ApiLog.loggingRequestType.LOG_METHOD_BEGIN, blnErrorOccured)

            End Try

        End Sub
        ''' <summary>このメソッドは、表示するグラフを変更します。</summary>
        ''' 
        ''' <remarks>このメソッドは、表示するグラフを変更します。<para>【機能説明】</para>
        ''' <para>切り替えを行います。</para>
        ''' <para> １）グラフモードの数値をＶｔに書込み、内部処理で操作手順にしたがってグラフ表示を切り換えます</para>
        ''' <para>　  １)-1  ＶＩＥＷ,ＸＹ,ＸＺ,ＹＺ,ミラー</para>
        ''' <para>　　１)-2  Ｘ、Ｙ、Ｚ軸撮影グラフ</para>
        ''' <para>　　１)-3  バックグラウンドグラフ</para>
        ''' <para>　　１)-4  理論グラフ</para>
        ''' <para>　　１)-5  １軸固定２軸回転グラフ</para>
        ''' <para></para>
        ''' <para>【制限事項】指定されたグラフ表示に変更が有効なタイミングは以下の指定です。</para>
        ''' <para>　　　　　　１） 機械描画中ならいつでも可能。 但し以下の例外がある。</para>
        ''' <para>　　　　　　　　Ｚ軸回り回転中と移動中は、不可。</para>
        ''' <para>　　　　　　２） 切削描画中の描画中断時ならいつでも可能。但し以下の例外がある。</para>
        ''' <para>　　　　　　　　Ｚ軸回り回転中と移動中は、不可。</para>
        ''' </remarks>
        Public Sub ChangeGraphMode(ByVal enGraphMode As Enumerations.GraphModeEnum)
            Dim strFunctionName As String = "ChangeGraphMode"
            ' This block uses 3060 for exceptions and 3061 for the controller return code.
            Dim lErrorCodeOffset As Integer = 3060
            Dim strAfterCommandExecution As String    ' The second part of the argument list
            Dim intReturn As Integer       ' A return code from the LCM command
            Dim blnErrorOccured As Boolean = False

            Dim strCallingPartOfLogMessage As String    ' The calling part of the logging message

            Dim i_GraphMode As Integer

            ' Converting an enum to Integer cannot fail, so this runs before the Try. A value
            ' outside GraphModeEnum's named members still passes through unchanged.
            i_GraphMode = CType(enGraphMode, Integer)

            Try

                ' NOTE : The lock statement takes out a mutual exclusion lock for an object, 
                ' executes a statement, and then releases the lock. While a lock is in 
                ' effect, the thread that owns the lock can again get and release the lock. 
                ' Any other thread is blocked from executing in any code protected by the 
                ' lock until the lock is released.
                SyncLock (m_objLock)

                    ' Constructing the first part of the log string
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & "("
                    ' Enum.GetName returns Nothing for a value that GraphModeEnum does not define.
                    ' String.Format then writes an empty name, so the log shows "enGraphMode "
                    ' while the raw number still goes to the controller.
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & String.Format("enGraphMode {0}", System.Enum.GetName(GetType(Enumerations.GraphModeEnum), i_GraphMode))
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & ") - "

                    ' Constructing the second part of the log string
                    strAfterCommandExecution = String.Format("change animate graph mode to '{0}'", System.Enum.GetName(GetType(Enumerations.GraphModeEnum), i_GraphMode))

                    ' CShort raises OverflowException for values outside -32768..32767. The Catch
                    ' below reports that under 3060 instead of 3061, and the controller is never
                    ' called.
                    intReturn = m_objCommand.GraphModeChange(CShort(i_GraphMode))

                    ' Check to see if the command has worked successfully
                    CheckErrorCode(intReturn, lErrorCodeOffset + 1, strAfterCommandExecution)

                End SyncLock


            Catch oException As Exception

                blnErrorOccured = True
                AllExceptionHandler(strFunctionName, strCallingPartOfLogMessage, oException, lErrorCodeOffset)

            Finally

                LogMessage(strFunctionName, strCallingPartOfLogMessage, ApiLog.loggingRequestType.LOG_METHOD_BEGIN, blnErrorOccured)

            End Try

        End Sub

        ''' <summary>このメソッドは、各グラフの標準スケールを変更します。</summary>
        ''' 
        ''' <remarks>このメソッドは、各グラフの標準スケールを変更します。<para>【機能説明】</para>
        ''' <para>１）振り幅をＶｔ（0.001ｍｍ単位）に書込み、内部処理にて標準スケールの変更を行います。</para>
        ''' <para></para>
        ''' <para>【制限事項】制限ありません。</para>
        ''' </remarks>
        Public Sub ChangeNormalScale(ByVal dblScaleValue As Double)
            Dim strFunctionName As String = "ChangeNormalScale"
            ' This block uses 3070 for exceptions and 3071 for the controller return code.
            Dim lErrorCodeOffset As Integer = 3070
            Dim strAfterCommandExecution As String    ' The second part of the argument list
            Dim intReturn As Integer       ' A return code from the LCM command
            Dim blnErrorOccured As Boolean = False

            Dim strCallingPartOfLogMessage As String    ' The calling part of the logging message

            Try

                ' NOTE : The lock statement takes out a mutual exclusion lock for an object, 
                ' executes a statement, and then releases the lock. While a lock is in 
                ' effect, the thread that owns the lock can again get and release the lock. 
                ' Any other thread is blocked from executing in any code protected by the 
                ' lock until the lock is released.
                SyncLock (m_objLock)

                    ' Constructing the first part of the log string
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & "("
                    ' Double.ToString formats with the current thread culture. The logged text and
                    ' the text passed to the controller therefore follow that culture's number
                    ' format.
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & String.Format("dblScaleValue {0}", dblScaleValue.ToString)
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & ") - "

                    ' Constructing the second part of the log string
                    strAfterCommandExecution = String.Format("change normal scale value to '{0}'", dblScaleValue.ToString)

                    ' The scale crosses as text, not as a number. No range check is made here, so
                    ' zero, negative, NaN or infinity are all passed on as their string form.
                    intReturn = m_objCommand.GraphStandardScaleManu(dblScaleValue.ToString)

                    ' Check to see if the command has worked successfully
                    CheckErrorCode(intReturn, lErrorCodeOffset + 1, strAfterCommandExecution)

                End SyncLock


            Catch oException As Exception

                blnErrorOccured = True
                AllExceptionHandler(strFunctionName, strCallingPartOfLogMessage, oException, lErrorCodeOffset)

            Finally

                LogMessage(strFunctionName, strCallingPartOfLogMessage, ApiLog.loggingRequestType.LOG_METHOD_BEGIN, blnErrorOccured)

            End Try

        End Sub

        ''' <summary>このメソッドは、拡大されたスケールの枠を表示します。</summary>
        ''' 
        ''' <remarks>このメソッドは、拡大されたスケールの枠を表示します。<para>【機能説明】</para>
        ''' <para>指定された拡大枠の表示を行います。</para>
        ''' <para> １）拡大スケール選択関数を実行します。</para>
        ''' <para>　　　　</para>
        ''' <para> ２）enScaleFrameで選択された拡大枠をＶｔに書き込み、拡大スケール枠設定関数を実行します。</para>
        ''' <para>　　　　</para>
        ''' <para> ３）拡大スケール終了関数を実行します。</para>
        ''' <para></para>
        ''' <para>【制限事項】</para>
        ''' </remarks>
        Public Sub ChangeEnlargeScaleFrame(ByVal enScaleFrame As Enumerations.EnlargeScaleFrameEnum)
            Dim strFunctionName As String = "ChangeEnlargeScaleFrame"
            ' This block uses 3080 for exceptions, and 3081, 3082 and 3083 for the three
            ' controller steps. The code in the log tells which step failed.
            Dim lErrorCodeOffset As Integer = 3080
            Dim strAfterCommandExecution As String    ' The second part of the argument list
            Dim intReturn As Integer       ' A return code from the LCM command
            Dim blnErrorOccured As Boolean = False

            Dim strCallingPartOfLogMessage As String    ' The calling part of the logging message

            Dim i_EnlargeScaleFrame As Integer

            ' The same conversion as in ChangeGraphMode is used. An undefined
            ' EnlargeScaleFrameEnum value logs an empty name, and the raw number is still sent.
            i_EnlargeScaleFrame = CType(enScaleFrame, Integer)

            Try

                ' NOTE : The lock statement takes out a mutual exclusion lock for an object, 
                ' executes a statement, and then releases the lock. While a lock is in 
                ' effect, the thread that owns the lock can again get and release the lock. 
                ' Any other thread is blocked from executing in any code protected by the 
                ' lock until the lock is released.
                SyncLock (m_objLock)

                    ' Constructing the first part of the log string
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & "("
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & String.Format("enScaleFrame {0}", System.Enum.GetName(GetType(Enumerations.EnlargeScaleFrameEnum), i_EnlargeScaleFrame))
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & ") - "

                    ' Constructing the second part of the log string
                    strAfterCommandExecution = String.Format("{0} animate scale frame", System.Enum.GetName(GetType(Enumerations.EnlargeScaleFrameEnum), i_EnlargeScaleFrame))


                    ' This opens the enlarged-scale operation. Setting the frame and closing with
                    ' GraphScaleEnd follow in that order, as the remarks describe, and all three
                    ' steps run under one lock so no other command falls between them.
                    intReturn = m_objCommand.GraphWideScale

                    ' Check to see if the command has worked successfully
                    CheckErrorCode(intReturn, lErrorCodeOffset + 1, strAfterCommandExecution)


                    ' CShort overflow here is reported under 3080. The select step (GraphWideScale)
                    ' has then already run.
                    Try
                        intReturn = m_objCommand.GraphWideScaleSet(CShort(i_EnlargeScaleFrame))

                        ' Check to see if the command has worked successfully
                        CheckErrorCode(intReturn, lErrorCodeOffset + 2, strAfterCommandExecution)
                    Catch
                        m_objCommand.GraphScaleEnd()
                        Throw
                    End Try


                    ' If the set step raises an exception, the closing call is made before the
                    ' exception is passed on to the Catch.
                    intReturn = m_objCommand.GraphScaleEnd()

                    ' Check to see if the command has worked successfully
                    CheckErrorCode(intReturn, lErrorCodeOffset + 3, strAfterCommandExecution)

                End SyncLock


            Catch oException As Exception

                blnErrorOccured = True
                AllExceptionHandler(strFunctionName, strCallingPartOfLogMessage, oException, lErrorCodeOffset)

            Finally

                LogMessage(strFunctionName, strCallingPartOfLogMessage, ApiLog.loggingRequestType.LOG_METHOD_BEGIN, blnErrorOccured)

            End Try

        End Sub

        ''' <remarks><para>【機能説明】</para>
        ''' <para>指定された拡大枠の表示の移動を行います。</para>
        ''' <para> １）拡大スケール選択関数を実行します。</para>
        ''' <para>　　　　</para>
        ''' <para> ２）選択された移動先の拡大スケール枠にするために拡大スケール移動関数を実行します。</para>
        ''' <para>　　　</para>
        ''' <para> ３）拡大スケール終了関数を実行します</para>
        ''' <para></para>
        ''' <para></para>
        ''' <para>【制限事項】</para>
        ''' </remarks>
        Public Sub ShiftEnlargeScaleFrame(ByVal enShift As Enumerations.EnlargeScaleFrameShiftEnum)
            Dim strFunctionName As String = "ShiftEnlargeScaleFrame"
            ' This block uses 3090 for exceptions, and 3091, 3092 and 3093 for select, shift and
            ' end.
            Dim lErrorCodeOffset As Integer = 3090
            Dim strAfterCommandExecution As String    ' The second part of the argument list
            Dim intReturn As Integer       ' A return code from the LCM command
            Dim blnErrorOccured As Boolean = False

            Dim strCallingPartOfLogMessage As String    ' The calling part of the logging message

            Dim i_EnlargeScaleFrameShift As Integer

            ' An undefined EnlargeScaleFrameShiftEnum value logs an empty name but is still sent
            ' as its number.
            i_EnlargeScaleFrameShift = CType(enShift, Integer)

            Try

                ' NOTE : The lock statement takes out a mutual exclusion lock for an object, 
                ' executes a statement, and then releases the lock. While a lock is in 
                ' effect, the thread that owns the lock can again get and release the lock. 
                ' Any other thread is blocked from executing in any code protected by the 
                ' lock until the lock is released.
                SyncLock (m_objLock)

                    ' Constructing the first part of the log string
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & "("
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & String.Format("enShift {0}", System.Enum.GetName(GetType(Enumerations.EnlargeScaleFrameShiftEnum), i_EnlargeScaleFrameShift))
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & ") - "

                    ' Constructing the second part of the log string
                    strAfterCommandExecution = String.Format("Shift animate enlarge scale frame {0}", System.Enum.GetName(GetType(Enumerations.EnlargeScaleFrameShiftEnum), i_EnlargeScaleFrameShift))


                    ' This uses the same select, act, end sequence as ChangeEnlargeScaleFrame,
                    ' held under one lock so the three calls stay together.
                    intReturn = m_objCommand.GraphWideScale()

                    ' Check to see if the command has worked successfully
                    CheckErrorCode(intReturn, lErrorCodeOffset + 1, strAfterCommandExecution)

                    ' CShort overflow here is reported under 3090, after the select step
                    ' (GraphWideScale) has already run.
                    Try
                        intReturn = m_objCommand.GraphScaleShift(CShort(i_EnlargeScaleFrameShift))

                        ' Check to see if the command has worked successfully
                        CheckErrorCode(intReturn, lErrorCodeOffset + 2, strAfterCommandExecution)
                    Catch
                        m_objCommand.GraphScaleEnd()
                        Throw
                    End Try

                    ' If the shift step raises an exception, the end call is made before it is passed on.
                    intReturn = m_objCommand.GraphScaleEnd()

                    ' Check to see if the command has worked successfully
                    CheckErrorCode(intReturn, lErrorCodeOffset + 3, strAfterCommandExecution)

                End SyncLock


            Catch oException As Exception

                blnErrorOccured = True
                AllExceptionHandler(strFunctionName, strCallingPartOfLogMessage, oException, lErrorCodeOffset)

            Finally

                LogMessage(strFunctionName, strCallingPartOfLogMessage, ApiLog.loggingRequestType.LOG_METHOD_BEGIN, blnErrorOccured)

            End Try

        End Sub

#End Region


    End Class

End Namespace
