/*
 * Gives the data API classes a shared base for several jobs: unit conversion between millimetres,
 * inches, degrees and the controller's integer units; checks of control type, feature set and
 * 16-bit ranges; decoding of tool attribute bit masks; license feature checks; a registry write;
 * and uniform error codes, exception wrapping and logging. Many methods take the instance lock
 * MonitorObject and release it in a finally block, and many log their call through the static
 * logging service, gated by the instance logging level. Conversion scales and decimal counts are
 * static, so SetMicronOption changes them for every instance at once and has to run before
 * conversions give the intended scale. Error messages start with a code built from "E0102" and the
 * class id, and AllExceptionHandler always rethrows what it is given as one of a few fixed
 * exception types.
 */
using System;
using System.Collections;
using System.Diagnostics;
using System.IO;
using System.Runtime.InteropServices;
using System.Threading;
using System.Reflection;
using Lorvelio.Licensing;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
    public abstract partial class CBase : IDisposable
    {
        /// <summary>
        /// Instance lock taken by the logging-level setters, the checks, the per-axis conversions
        /// and the other methods that log. Monitor locks are re-entrant for the owning thread, so
        /// ValidateDependencyFiles can call CheckFileVersion while it already holds this lock.
        /// </summary>
        protected object MonitorObject;
        protected static object IOLocking;
        protected short m_nSubSystem;
        /// <summary>
        /// The class name goes into log entries and exception messages. The class id goes into
        /// every error code, giving "E0102" + id + "0000" from ThrowAE and GetErrorCode.
        /// </summary>
        protected string m_strClassName;
        protected string m_strClassId;

        /// <summary>
        /// Any value above zero is treated as inch by ConvertUnitToInch and ConvertUnitToMM, not
        /// only 1.
        /// </summary>
        protected int m_intDataUnit;   // 0 - MM, 1 - INCH
        protected string m_strDirectorySeparator = Path.DirectorySeparatorChar.ToString();

        /// <summary>
        /// These statics are shared by every instance in the process. SetMicronOption rewrites the
        /// next four fields together from this flag.
        /// </summary>
        protected static bool m_blnMicronOption;
        protected static int m_intMetricDecimals;
        protected static int m_intInchDecimals;
        protected static int m_intMetricConversionUnit;
        protected static int m_intInchConversionUnit;
        /// <summary>
        /// Gates ParseToolAttribute: when false, that method raises NotSupportedException before
        /// decoding.
        /// </summary>
        protected static bool m_blnP300;
        protected static bool m_blnInit;

        protected static int m_intMaxOptionCommonVariables;
        protected static int m_intMaxCommonVariables;
        protected static bool m_blnPalletIDSpec1;
        protected static bool m_blnPalletIDSpec2;

        private static int m_intMachineSerial;
        /// <summary>
        /// Static license manager whose CheckOut is called once per feature by CheckFeatures.
        /// </summary>
        private static CLicenseMgr m_objLicensingMgr;
        /// <summary>
        /// Scratch fields overwritten by CheckFeatures before each CheckOut. Afterwards they hold
        /// the last feature tried.
        /// </summary>
        private string m_strFeatureName;
        private string m_strFeatureVersion;
        private string m_strFeatureLabel;
        private string m_strLicenseFilePath;
        private static bool m_blnValidLicense;
        /// <summary>
        /// Static logging service used by every instance. Its failures are rethrown as plain
        /// Exception by the logging helpers below.
        /// </summary>
        private static Lorvelio.ApiLog2.CApiLog m_objLoggingService;
        /// <summary>
        /// Instance threshold: LogMessage writes an entry only when this level compares greater
        /// than or equal to the level of the entry.
        /// </summary>
        private LoggingLevelEnum m_enLoggingLevel;
        private Lorvelio.Interop.MCMDAPI.NCMCommand m_objCommandAPI;
        private static ControlTypeEnum m_enControlType;
        private static string m_strLoggingName;
        private static string m_strFullLoggingName;
        private static bool m_bln8DigitsToolID;
        private bool m_blnValidateDependencyFiles;
        /// <summary>
        /// Prefixed to every message written by LogMessage, and sent on its own as the message text
        /// by the short overload.
        /// </summary>
        private string m_strEntryAssembly;
        private static bool m_blnCheckFeatures;
        /// <summary>
        /// Static list that CheckFeatures appends to: a leading false, then one flag per checked
        /// feature in a fixed order.
        /// </summary>
        private static ArrayList m_arMasterFunctionList;
        /// <summary>
        /// Per-instance table read by ValidateFeatureSet at the numeric value of a FeatureSetEnum
        /// member. Each entry is converted with Convert.ToBoolean.
        /// </summary>
        private Array m_arFunctionList;
        private int m_intNCMajor;
        private int m_intNCMinor;
        private int m_intNCBuild;
        private int m_intNCRevision;
        private double m_dblNCMajorVersion;
        private double m_dblNCMinorVersion;

#pragma warning disable 169
        private void ReleaseResources()
        {
        }
#pragma warning restore 169

        public LoggingLevelEnum GetLoggingLevel()
        {
            return m_enLoggingLevel;
        }

        /// <summary>
        /// Each of the three setters stores one fixed level under the lock. Which messages get
        /// through then depends on the &gt;= comparison in LogMessage.
        /// </summary>
        public void SetLoggingLevelToGet()
        {
            Monitor.Enter(MonitorObject);
            m_enLoggingLevel = LoggingLevelEnum.logGet;
            Monitor.Exit(MonitorObject);
        }

        public void SetLoggingLevelToSet()
        {
            Monitor.Enter(MonitorObject);
            m_enLoggingLevel = LoggingLevelEnum.logSet;
            Monitor.Exit(MonitorObject);
        }

        public void SetLoggingLevelToAll()
        {
            Monitor.Enter(MonitorObject);
            m_enLoggingLevel = LoggingLevelEnum.logAll;
            Monitor.Exit(MonitorObject);
        }

        /// <summary>
        /// Accessors for the static settings. They read without taking the lock.
        /// </summary>
        protected int GetMaxOptionCommonVariables() { return m_intMaxOptionCommonVariables; }
        protected int GetMaxCommonVariables() { return m_intMaxCommonVariables; }
        protected bool Is8DigitsToolID() { return m_bln8DigitsToolID; }
        protected ControlTypeEnum GetControlType() { return m_enControlType; }
        protected bool IsP300() { return m_blnP300; }
        protected int GetMachineSerial() { return m_intMachineSerial; }
        protected bool CheckFileVersion(string strFilePath, int intMajor, int intMinor, int intBuild, int intRevision, bool blnLessThan)
        {
            Monitor.Enter(MonitorObject);
            string strParameters = "";
            bool blnReturn;
            int intMyMajor = 0, intMyMinor = 0, intMyBuild = 0, intMyRevision = 0;
            FileVersionInfo objFileVersionInfo;

            try
            {
                // A null path raises ApplicationException through ThrowAE. The catch below turns
                // that into a plain Exception, and finally still releases the lock.
                if (null == strFilePath)
                    ThrowAE(String.Format("{0}", "Check file version - "), String.Format("{0}", "Invalid file name"));

                strParameters += "(";
                strParameters += String.Format("strFilePath {0}", strFilePath.ToString());
                strParameters += ", ";
                strParameters += String.Format("intMajor {0}", intMajor.ToString());
                strParameters += ", ";
                strParameters += String.Format("intMinor {0}", intMinor.ToString());
                strParameters += ", ";
                strParameters += String.Format("intBuild {0}", intBuild.ToString());
                strParameters += ", ";
                strParameters += String.Format("intRevision {0}", intRevision.ToString());
                strParameters += ") - ";

                string strFileVersion = String.Format("{0},{1},", intMajor.ToString(), intMinor.ToString());
                strFileVersion += String.Format("{0},{1}", intBuild.ToString(), intRevision.ToString());
                string strLogParam = String.Format("check file verion for {0}, version {1}", strFilePath.ToString(), strFileVersion.ToString());

                // Reads the version resource of the file. FilePrivatePart stands in as the
                // revision field.
                objFileVersionInfo = FileVersionInfo.GetVersionInfo(strFilePath);

                intMyMajor = 0;
                intMyMinor = 0;
                intMyBuild = 0;
                intMyRevision = 0;

                intMyMajor = objFileVersionInfo.FileMajorPart;
                intMyMinor = objFileVersionInfo.FileMinorPart;
                intMyBuild = objFileVersionInfo.FileBuildPart;
                intMyRevision = objFileVersionInfo.FilePrivatePart;

                // Each tie falls through to the next field. When all four match, the >= on the
                // revision makes the result true.
                if (!blnLessThan)
                {
                    if (intMyMajor > intMajor)
                        blnReturn = true;
                    else if (intMyMajor < intMajor)
                        blnReturn = false;
                    else if (intMyMinor > intMinor)
                        blnReturn = true;
                    else if (intMyMinor < intMinor)
                        blnReturn = false;
                    else if (intMyBuild > intBuild)
                        blnReturn = true;
                    else if (intMyBuild < intBuild)
                        blnReturn = false;
                    else if (intMyRevision > intRevision)
                        blnReturn = true;
                    else if (intMyRevision >= intRevision)
                        blnReturn = true;
                    else
                        blnReturn = false;
                }
                else
                {
                    // Mirror of the branch above with the results swapped. The <= on the revision
                    // makes an exact match true here as well.
                    if (intMyMajor > intMajor)
                        blnReturn = false;
                    else if (intMyMajor < intMajor)
                        blnReturn = true;
                    else if (intMyMinor > intMinor)
                        blnReturn = false;
                    else if (intMyMinor < intMinor)
                        blnReturn = true;
                    else if (intMyBuild > intBuild)
                        blnReturn = false;
                    else if (intMyBuild < intBuild)
                        blnReturn = true;
                    else if (intMyRevision > intRevision)
                        blnReturn = false;
                    else if (intMyRevision <= intRevision)
                        blnReturn = true;
                    else
                        blnReturn = false;
                }

                return blnReturn;
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format("Exception occurs in CBase::CheckFileVersion() - {0}", ex.Message));
            }
            finally
            {
                Monitor.Exit(MonitorObject);
            }
        }

        /// <summary>
        /// Refers to the METRIC UNIT option in System Configuration. This
        /// option is associated with the 10-Micron Board feature.
        /// </summary>
        /// <param name="blnValue">TRUE/FALSE value for the METRIC UNIT option.</param>
        protected void SetMicronOption(bool blnValue)
        {
            m_blnMicronOption = blnValue;

            // With the option on, 1 mm becomes 10000 units and values keep 4 metric or 5 inch
            // decimals. With it off, 1 mm becomes 1000 units with 3 or 4 decimals. In both
            // branches the inch scale is ten times the metric one.
            if (m_blnMicronOption)
            {
                m_intMetricDecimals = 4;
                m_intInchDecimals = 5;
                m_intMetricConversionUnit = 10000;
                m_intInchConversionUnit = 100000;
            }
            else
            {
                m_intMetricDecimals = 3;
                m_intInchDecimals = 4;
                m_intMetricConversionUnit = 1000;
                m_intInchConversionUnit = 10000;
            }
        }

        /// <summary>
        /// Always throws, choosing the branch by exact runtime type, so a subclass only matches
        /// where it is listed. ArgumentOutOfRangeException and ApplicationException come back as
        /// ApplicationException, and NotSupportedException as NotSupportedException. These keep the
        /// original message and the original as inner exception, and their full ToString is logged.
        /// A plain ArgumentException becomes NotSupportedException with a composed message.
        /// Anything else, including other ArgumentException subclasses such as
        /// ArgumentNullException, becomes a plain Exception.
        /// </summary>
        protected void AllExceptionHandler(string strFunction, string strParameters, Exception ex)
        {
            // Gives "E0102" + class id + "5000", because GetExceptionErrorCode adds 5000 to the 0
            // passed here.
            string strError = GetExceptionErrorCode(0);
            Type theType = ex.GetType();
            string strLogError;
            string strErrorCode;

            // ArgumentOutOfRangeException derives from ArgumentException, so it is tested first
            // and leaves as ApplicationException rather than as the NotSupportedException used for
            // ArgumentException.
            if (theType == typeof(ArgumentOutOfRangeException))
            {
                LogExceptionMessage(strFunction, strParameters, ex.ToString());
                throw new ApplicationException(ex.Message, ex);
            }
            else if (theType == typeof(ApplicationException))
            {
                LogExceptionMessage(strFunction, strParameters, ex.ToString());
                throw new ApplicationException(ex.Message, ex);
            }
            else if (theType == typeof(NotSupportedException))
            {
                LogExceptionMessage(strFunction, strParameters, ex.ToString());
                throw new NotSupportedException(ex.Message, ex);
            }
            else
            {
                // Message shape: "<code> Exception occurs in <class>:<function><parameters> -
                // <message>". Callers build their parameter text as "(...) - ", so it follows the
                // function name directly.
                if (theType == typeof(ArgumentException))
                {
                    strErrorCode = "";
                    strErrorCode += String.Format("{0} Exception occurs in {1}:{2}", strError.ToString(), m_strClassName.ToString(), strFunction.ToString());
                    strErrorCode += String.Format("{0} - {1}", strParameters.ToString(), ex.Message);
                    LogExceptionMessage(strFunction, strParameters, strErrorCode);
                    throw new NotSupportedException(strErrorCode, ex);
                }

                // The logged text carries the stack trace from ex.ToString(). The message thrown
                // below carries only ex.Message, with the original kept as inner exception.
                strLogError = "";
                strLogError += String.Format("{0} Exception occurs in {1}:{2}", strError.ToString(), m_strClassName.ToString(), strFunction.ToString());
                strLogError += String.Format("{0} - {1}", strParameters.ToString(), ex.ToString());
                LogExceptionMessage(strFunction, strParameters, strLogError);

                string strMessage = "";
                strMessage += String.Format("{0} Exception occurs in {1}:{2}", strError.ToString(), m_strClassName.ToString(), strFunction.ToString());
                strMessage += String.Format("{0} - {1}", strParameters.ToString(), ex.Message);
                throw new Exception(strMessage, ex);
            }
        }

        /// <summary>
        /// Writes at the exception level with no check against m_enLoggingLevel, so exceptions are
        /// logged whatever level is set. If the logging service fails, that failure is raised as a
        /// plain Exception naming the function, parameters and level, with the logging error as
        /// inner exception.
        /// </summary>
        protected void LogExceptionMessage(string strFunction, string strParameters, string strError)
        {
            try
            {
                m_objLoggingService.Log(m_strFullLoggingName, m_strClassName, strFunction, strParameters, strError, ApiLog2.LoggingLevelEnum.logException);
            }
            catch (System.Exception ex)
            {
                object[] theParameters = new object[] 
                { 
                    strFunction, 
                    strParameters, 
                    LoggingLevelEnum.logException.ToString(), 
                    ex.Message 
                };
                throw new Exception(String.Format("Failed to log for function name {0}, function parameters {1}, logging level {2} - {3})", theParameters), ex);
            }
        }

        /// <summary>
        /// With blnError true nothing is written; the callers pass true after a failure that
        /// AllExceptionHandler has already logged. Otherwise the message is prefixed with
        /// m_strEntryAssembly and written only when m_enLoggingLevel &gt;= enLoggingLevel. The
        /// level is cast to the logging library's enum by numeric value, so the two enums must keep
        /// matching values.
        /// </summary>
        protected void LogMessage(string strFunction, string strParameters, string strLogMessage, LoggingLevelEnum enLoggingLevel, bool blnError)
        {
            try
            {
                if (!blnError)
                {
                    strLogMessage = string.Format("{0} - {1}", m_strEntryAssembly, strLogMessage);
                    if (m_enLoggingLevel >= enLoggingLevel)
                    {
                        m_objLoggingService.Log(m_strFullLoggingName, m_strClassName, strFunction, strParameters, strLogMessage, (ApiLog2.LoggingLevelEnum)enLoggingLevel);
                    }
                }
            }
            catch (System.Exception ex)
            {
                object[] theParameters = new object[] 
                { 
                    strFunction, 
                    strParameters, 
                    enLoggingLevel.ToString(), 
                    ex.Message 
                };
                throw new Exception(String.Format("Failed to log for function name {0}, function parameters {1}, logging level {2} - {3})", theParameters), ex);
            }
        }

        /// <summary>
        /// Short form with no message text: the entry assembly name is sent as the message, under
        /// the same level check. Callers invoke it from finally blocks, so it also runs after a
        /// failure.
        /// </summary>
        protected void LogMessage(string strFunction, string strParameters, LoggingLevelEnum enLoggingLevel)
        {
            try
            {
                if (m_enLoggingLevel >= enLoggingLevel)
                {
                    // Same numeric cast between the two logging enums as in the overload above.
                    m_objLoggingService.Log(m_strFullLoggingName, m_strClassName, strFunction, strParameters, m_strEntryAssembly, (ApiLog2.LoggingLevelEnum)enLoggingLevel);
                }
            }
            catch (System.Exception ex)
            {
                object[] theParameters = new object[] 
                { 
                    strFunction, 
                    strParameters, 
                    enLoggingLevel.ToString(), 
                    ex.Message 
                };
                throw new Exception(String.Format("Failed to log for function name {0}, function parameters {1}, logging level {2} - {3})", theParameters), ex);
            }
        }

        protected void SetLoggingLevel(LoggingLevelEnum enLoggingLevel)
        {
            Monitor.Enter(MonitorObject);
            m_enLoggingLevel = enLoggingLevel;
            Monitor.Exit(MonitorObject);
        }

        /// <summary>
        /// Maps a status code from the controller API to an exception. Zero returns normally.
        /// Positive codes raise ApplicationException with the text from GetAPIErrorMessage. -1 to
        /// -5, -8 and -9 raise NotSupportedException with a fixed description, while -6, -7 and any
        /// other negative value return without error. Example: -3 with source "read axis" gives
        /// "&lt;code&gt; Failed to read axis - Invalid Axis/Minor index - &lt;API text&gt;". Every
        /// path logs the call at logAll and releases the lock in finally.
        /// </summary>
        protected void CheckErrorCode(short nErrorCode, string strSource)
        {
            Monitor.Enter(MonitorObject);
            string strMyError, strMyParameters;
            string strParameters = "";

            strParameters = "";
            strMyParameters = strParameters;
            strMyError = strParameters;
            string strMyFunction = "CheckErrorCode";

            try
            {
                strMyParameters += "(";
                strMyParameters += String.Format("nErrorCode {0}", nErrorCode.ToString());
                strMyParameters += ", ";
                strMyParameters += String.Format("strSource {0}", strSource.ToString());
                strMyParameters += ") - ";

                // Returning here still runs finally, so a zero code is logged too.
                if (nErrorCode == 0) { return; }
                if (nErrorCode > 0)
                {
                    // GetErrorCode(0) yields "E0102" + class id + "0000", the same prefix ThrowAE
                    // uses.
                    strMyError = GetErrorCode(0);
                    strMyError = String.Format("{0} Failed to {1} - {2}",
                                    strMyError.ToString(), strSource.ToString(), GetAPIErrorMessage(nErrorCode));
                    throw new ApplicationException(strMyError.ToString());
                }

                switch (nErrorCode)
                {
                    // api_err_parameter_index 
                    case -9:
                        // -9 is the only mapped code whose message leaves out the
                        // GetAPIErrorMessage text.
                        strMyError = GetErrorCode(0);
                        strMyError = String.Format("{0} Failed to {1} - {2}", strMyError.ToString(), strSource.ToString(), String.Format("{0}", "Invalid parameter index range"));
                        throw new NotSupportedException(strMyError.ToString());
                    // api_err_subsystem 
                    case -8:
                        strMyError = GetErrorCode(0);
                        strMyError = String.Format("{0} Failed to {1} - {2}", strMyError.ToString(), strSource.ToString(), String.Format("{0} - {1}", "Invalid sub system for this operation", this.GetAPIErrorMessage(nErrorCode)));
                        throw new NotSupportedException(strMyError.ToString());
                    // api_err_tool_num 
                    case -7:
                        // -7 and -6 only leave the switch, so the method returns normally for
                        // them.
                        break;
                    // api_err_out_of_range 
                    case -6:
                        break;
                    // api_err_no_specification 
                    case -5:
                        strMyError = GetErrorCode(0);
                        strMyError = String.Format("{0} Failed to {1} - {2}", strMyError.ToString(), strSource.ToString(), String.Format("{0} - {1}", "No specification", this.GetAPIErrorMessage(nErrorCode)));
                        throw new NotSupportedException(strMyError.ToString());
                    // api_err_bad_style_assignment 
                    case -4:
                        strMyError = GetErrorCode(0);
                        strMyError = String.Format("{0} Failed to {1} - {2}", strMyError.ToString(), strSource.ToString(), String.Format("{0} - {1}", "Invalid style assignment", this.GetAPIErrorMessage(nErrorCode)));
                        throw new NotSupportedException(strMyError.ToString());
                    // api_err_bad_axis_index 
                    case -3:
                        strMyError = GetErrorCode(0);
                        strMyError = String.Format("{0} Failed to {1} - {2}", strMyError.ToString(), strSource.ToString(), String.Format("{0} - {1}", "Invalid Axis/Minor index", this.GetAPIErrorMessage(nErrorCode)));
                        throw new NotSupportedException(strMyError.ToString());
                    // api_err_bad_index 
                    case -2:
                        strMyError = GetErrorCode(0);
                        strMyError = String.Format("{0} Failed to {1} - {2}", strMyError.ToString(), strSource.ToString(), String.Format("{0} - {1}", "Invalid subscript index", this.GetAPIErrorMessage(nErrorCode)));
                        throw new NotSupportedException(strMyError.ToString());
                    // api_err_action 
                    case -1:
                        strMyError = GetErrorCode(0);
                        strMyError = String.Format("{0} Failed to {1} - {2}", strMyError.ToString(), strSource.ToString(), String.Format("{0} - {1}", "Invalid operation", this.GetAPIErrorMessage(nErrorCode)));
                        throw new NotSupportedException(strMyError.ToString());
                }
            }
            catch (NotSupportedException ex)
            {
                // Exceptions raised above pass through by type. Only unexpected failures reach the
                // general catch below.
                throw ex;
            }
            catch (ApplicationException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                // An unexpected failure is logged with its stack trace, then rethrown as a plain
                // Exception that carries only the composed message and no inner exception.
                LogExceptionMessage(strMyFunction, strMyParameters, ex.ToString());
                strMyError = GetErrorCode(0);
                string strError = String.Format("{0} Failed to {1} - {2}", strMyError.ToString(), strSource.ToString(), String.Format("{0}", ex.Message));
                throw new Exception(strError.ToString());
            }
            finally
            {
                LogMessage(strMyFunction, strMyParameters, LoggingLevelEnum.logAll);
                Monitor.Exit(MonitorObject);
            }
        }

        /// <summary>
        /// Converts millimeter value to inch when the data unit is inch.
        /// This method abstracts the need to invoke the SetUnit method.
        /// </summary>
        /// <param name="dblValue">Millimeter value to be converted</param>
        /// <returns>DataAPI converted unit value</returns>
        protected double ConvertUnitToInch(double dblValue)
        {
            // Only inch mode changes the value: 25.4 becomes 1, then RoundToLarger is applied with
            // the inch decimal count (4, or 5 with the micron option). In millimetre mode the
            // input comes back unchanged and unrounded.
            if (m_intDataUnit > 0)
            {
                dblValue = dblValue / 25.4;
                dblValue = RoundToLarger(dblValue, m_intInchDecimals);
            }
            return dblValue;
        }

        /// <summary>
        /// Works in the opposite direction to ConvertUnitToInch. In inch mode the input is rounded
        /// to inch decimals, multiplied by 25.4 and rounded to metric decimals, so 1 gives 25.4. In
        /// millimetre mode it is only rounded to metric decimals.
        /// </summary>
        protected double ConvertUnitToMM(double dblValue)
        {
            if (m_intDataUnit > 0)
            {
                dblValue = RoundToLarger(dblValue, m_intInchDecimals);
                dblValue = dblValue * 25.4;
                dblValue = RoundToLarger(dblValue, m_intMetricDecimals);
            }
            else
            {
                dblValue = RoundToLarger(dblValue, m_intMetricDecimals);
            }
            return dblValue;
        }

        /// <summary>
        /// Converts millimeter value to the corresponding micron unit.
        /// This method abstracts the need to invoke the SetUnit method.
        /// </summary>
        /// <param name="dblValue">Millimeter value to be converted</param>
        /// <returns>Micron converted unit value</returns>
        protected int MMToMicron(double dblValue)
        {
            // Scales by the metric conversion unit and rounds with Convert.ToInt32, which rounds
            // halves to the nearest even integer and throws OverflowException outside the Int32
            // range. Example: 1.5 gives 1500 without the micron option and 15000 with it.
            return Convert.ToInt32(m_intMetricConversionUnit * dblValue);
        }

        /// <summary>
        /// On rotary axes without the micron option an extra factor of 10 is applied, so rotary
        /// values scale by 10000 in both modes, the same as DegreeToMicron. Linear axes follow the
        /// option (1000 or 10000). Example: 90 on a rotary axis gives 900000 either way.
        /// NotSupportedException and ApplicationException are re-raised by ThrowNE or ThrowAE with
        /// strSource in the message. Other failures go through AllExceptionHandler, and the call is
        /// logged at logAll.
        /// </summary>
        protected int MMToMicron(double dblValue, AxisIndexEnum enAxisIndex, string strSource, int intErrorCode)
        {
            string strParameters, strMyParameters, strLogMessage;
            System.Exception theException = null;
            ApplicationException theApplicationException = null;
            System.NotSupportedException theNotSupportedException = null;

            Monitor.Enter(MonitorObject);

            string strMyFunction = "MMToMicron";
            strParameters = "";
            strMyParameters = strParameters;
            strLogMessage = strParameters;
            int intReturn = 0;

            try
            {
                strParameters += "(";
                strParameters += String.Format("dblValue {0}", dblValue.ToString());
                strParameters += ", ";
                strParameters += String.Format("intAxisIndex {0}", ((int)enAxisIndex).ToString());
                strParameters += ", ";
                strParameters += String.Format("strSource {0}", strSource.ToString());
                strParameters += ", ";
                strParameters += String.Format("intErrorCode {0}", intErrorCode.ToString());
                strParameters += ") - ";

                strLogMessage += String.Format("convert value {0} from mm to micron for axis index {1}", dblValue.ToString(), ((int)enAxisIndex).ToString());

                // GetAxisType decides the branch. Only the Rotation type combined with the micron
                // option being off takes the tenfold scale.
                if ((GetAxisType(enAxisIndex) == AxisTypeEnum.Rotation) && (!m_blnMicronOption))
                {
                    intReturn = Convert.ToInt32(m_intMetricConversionUnit * dblValue * 10);
                }
                else
                {
                    intReturn = Convert.ToInt32(m_intMetricConversionUnit * dblValue);
                }
                return intReturn;
            }
            catch (NotSupportedException ex)
            {
                theNotSupportedException = ex;
                ThrowNE(strSource, theNotSupportedException.Message);
            }
            catch (ApplicationException ex)
            {
                theApplicationException = ex;
                ThrowAE(strSource, theApplicationException.Message);
            }
            catch (Exception ex)
            {
                theException = ex;
                AllExceptionHandler(strMyFunction, strParameters, theException);
            }
            finally
            {
                LogMessage(strMyFunction, strParameters, LoggingLevelEnum.logAll);
                Monitor.Exit(MonitorObject);
            }
            return 0;
        }

        /// <summary>
        /// Same scaling as the overload above, but every failure goes straight to
        /// AllExceptionHandler, and the log entry has an empty parameter text.
        /// </summary>
        protected int MMToMicron(double dblValue, AxisIndexEnum enAxisIndex)
        {
            int nReturn;
            string strParameters, strMyFunction;
            System.Exception ex = null;

            Monitor.Enter(MonitorObject);

            strMyFunction = "MMToMicron";
            strParameters = "";
            nReturn = 0;

            try
            {
                if ((GetAxisType(enAxisIndex) == AxisTypeEnum.Rotation) && (!m_blnMicronOption))
                {
                    nReturn = Convert.ToInt32(m_intMetricConversionUnit * dblValue * 10);
                }
                else
                {
                    nReturn = Convert.ToInt32(m_intMetricConversionUnit * dblValue);
                }
                return nReturn;
            }
            catch (System.Exception exc)
            {
                ex = exc;
                AllExceptionHandler(strMyFunction, strParameters, ex);
            }
            finally
            {
                LogMessage(strMyFunction, strParameters, LoggingLevelEnum.logAll);
                Monitor.Exit(MonitorObject);
            }

            return 0;
        }

        /// <summary>
        /// Converts micron value to the corresponding millimeter.
        /// This method abstracts the need to invoke the SetUnit method.
        /// </summary>
        /// <param name="intValue">Micron value to be converted</param>
        /// <returns>Millimeter converted unit value</returns>
        protected double MicronToMM(int intValue)
        {
            double dblReturn;
            // Linear inverse of the single-argument MMToMicron, with no rounding: 1500 gives 1.5
            // without the micron option and 0.15 with it. The cast to double keeps the division
            // from truncating.
            dblReturn = (double)intValue / m_intMetricConversionUnit;
            return dblReturn;
        }

        /// <summary>
        /// Per-axis inverse of MMToMicron. Rotary axes without the micron option are divided by ten
        /// times the metric unit, so 900000 on a rotary axis gives 90 in either mode. Errors are
        /// routed like the MMToMicron overload with the same parameters, and the call is logged at
        /// logAll.
        /// </summary>
        protected double MicronToMM(int intValue, AxisIndexEnum enAxisIndex, string strSource, int intErrorCode)
        {
            string strParameters, strMyParameters, strLogMessage;
            double dblReturn;
            System.Exception theException = null;
            ApplicationException theApplicationException = null;
            System.NotSupportedException theNotSupportedException = null;

            Monitor.Enter(MonitorObject);

            string strMyFunction = "MMToMicron";
            strParameters = "";
            strMyParameters = strParameters;
            strLogMessage = strParameters;
            dblReturn = 0;

            try
            {
                strParameters += "(";
                strParameters += String.Format("intValue {0}", intValue.ToString());
                strParameters += ", ";
                strParameters += String.Format("intAxisIndex {0}", ((int)enAxisIndex).ToString());
                strParameters += ", ";
                strParameters += String.Format("strSource {0}", strSource.ToString());
                strParameters += ", ";
                strParameters += String.Format("intErrorCode {0}", intErrorCode.ToString());
                strParameters += ") - ";

                strLogMessage += String.Format("convert value {0} from mm to micron for axis index {1}", intValue.ToString(), ((int)enAxisIndex).ToString());

                if ((GetAxisType(enAxisIndex) == AxisTypeEnum.Rotation) && (!m_blnMicronOption))
                {
                    dblReturn = (double)intValue / (m_intMetricConversionUnit * 10);
                }
                else
                {
                    dblReturn = (double)intValue / m_intMetricConversionUnit;
                }
                return dblReturn;
            }
            catch (NotSupportedException ex)
            {
                theNotSupportedException = ex;
                ThrowNE(strSource, theNotSupportedException.Message);
            }
            catch (ApplicationException ex)
            {
                theApplicationException = ex;
                ThrowAE(strSource, theApplicationException.Message);
            }
            catch (Exception ex)
            {
                theException = ex;
                AllExceptionHandler("ConvertUnitToMM", strParameters, theException);
            }
            finally
            {
                LogMessage(strMyFunction, strParameters, LoggingLevelEnum.logAll);
                Monitor.Exit(MonitorObject);
            }
            return 0;
        }

        /// <summary>
        /// Per-axis inverse without a source string. Every failure goes to AllExceptionHandler and
        /// the call is logged at logAll with empty parameters.
        /// </summary>
        protected double MicronToMM(int intValue, AxisIndexEnum enAxisIndex)
        {
            double dblReturn;
            string strParameters, strMyFunction;
            System.Exception ex = null;

            Monitor.Enter(MonitorObject);

            strMyFunction = "MMToMicron";
            strParameters = "";
            dblReturn = 0;

            try
            {
                if ((GetAxisType(enAxisIndex) == AxisTypeEnum.Rotation) && (!m_blnMicronOption))
                {
                    dblReturn = ((double)intValue / (m_intMetricConversionUnit * 10));
                }
                else
                {
                    dblReturn = (double)intValue / m_intMetricConversionUnit;
                }
                return dblReturn;
            }
            catch (System.Exception exc)
            {
                ex = exc;
                AllExceptionHandler(strMyFunction, strParameters, ex);
            }
            finally
            {
                LogMessage(strMyFunction, strParameters, LoggingLevelEnum.logAll);
                Monitor.Exit(MonitorObject);
            }

            return 0;
        }

        /// <summary>
        /// Converts micron value to the corresponding degrees. 
        /// This method abstracts the need to invoke the SetUnit method. 
        /// </summary>
        /// <param name="intValue">Micron value to be converted.</param>
        /// <returns>Degrees converted unit value</returns>
        protected double MicronToDegree(int intValue)
        {
            double dblReturn;

            // Degrees use 10000 units per degree regardless of the micron option, so 12345 gives
            // 1.2345 before RoundToLarger trims to 4 decimals.
            dblReturn = intValue / 10000.0;
            dblReturn = RoundToLarger(dblReturn, 4);
            return dblReturn;
        }

        /// <summary>
        /// Converts degrees value to the corresponding micron unit. 
        /// This method abstracts the need to invoke the SetUnit method.
        /// </summary>
        /// <param name="dblValue">Degree value to be converted.</param>
        /// <returns>Micron converted unit value.</returns>
        protected int DegreeToMicron(double dblValue)
        {
            // Rounds to 4 decimals with RoundToLarger first, then scales by 10000, so 1.2345 gives
            // 12345. Convert.ToInt32 absorbs any tiny floating remainder by rounding to the
            // nearest integer.
            dblValue = RoundToLarger(dblValue, 4);
            return Convert.ToInt32(dblValue * 10000);
        }


        /// <summary>
        /// Always throws an ApplicationException with message "E0102&lt;class id&gt;0000 Failed to
        /// &lt;strMessage&gt; - &lt;strError&gt;". Callers pass the action or source as strMessage
        /// so the text reads as "Failed to &lt;action&gt;".
        /// </summary>
        protected void ThrowAE(string strMessage, string strError)
        {
            string strErrorCode;
            int intErrorCode = 0;

            strErrorCode = string.Format("E{0}{1}{2:0000}", "0102", m_strClassId, intErrorCode);
            throw new System.ApplicationException(string.Format("{0} Failed to {1} - {2}", strErrorCode.ToString(), strMessage, strError).ToString());
        }

        /// <summary>
        /// Same code and message format as ThrowAE, raised as CAPISpecException.
        /// </summary>
        protected void ThrowSpecE(string strMessage, string strError)
        {
            string strErrorCode;
            int intErrorCode = 0;

            strErrorCode = string.Format("E{0}{1}{2:0000}", "0102", m_strClassId, intErrorCode);
            throw new CAPISpecException(string.Format("{0} Failed to {1} - {2}", strErrorCode.ToString(), strMessage, strError).ToString());
        }

        /// <summary>
        /// Same code and message format, raised as NotSupportedException. The catch blocks in this
        /// class and AllExceptionHandler keep that type when they pass it on.
        /// </summary>
        protected void ThrowNE(string strMessage, string strError)
        {
            string strErrorCode;
            int intErrorCode = 0;

            strErrorCode = string.Format("E{0}{1}{2:0000}", "0102", m_strClassId, intErrorCode);
            throw new NotSupportedException(string.Format("{0} Failed to {1} - {2}", strErrorCode.ToString(), strMessage, strError).ToString());
        }

        /// <summary>
        /// Compares the static control type with intControlType by numeric value. With
        /// blnSameOrHigher true the call passes when the current type is equal or higher; otherwise
        /// only an exact match passes. A failure raises NotSupportedException naming the required
        /// type through Enum.GetName, which leaves the name empty in the message for a value not
        /// defined in ControlTypeEnum.
        /// </summary>
        protected void ValidateControlType(int intControlType, string strSource, bool blnSameOrHigher)
        {
            string strMyError = null;
            string strParameters = null;
            string strUserError = null;
            string strErrorCode = null;

            Monitor.Enter(MonitorObject);

            try
            {
                if (blnSameOrHigher == true)
                {
                    if ((int)m_enControlType < intControlType)
                    {
                        strMyError = "";
                        strParameters = strMyError;
                        strUserError = strMyError;
                        strParameters = GetErrorCode(0);
                        strUserError = String.Format("{0} Failed to {1} - {2}",
                            strParameters.ToString(),
                            strSource.ToString(), String.Format("Invalid operation - Function cannot be supported by current control type {0}", System.Enum.GetName(typeof(ControlTypeEnum), intControlType)));
                        throw new System.NotSupportedException(strUserError.ToString());
                    }
                }
                else
                {
                    if ((int)m_enControlType != intControlType)
                    {
                        strErrorCode = "";
                        strMyError = strErrorCode;
                        strUserError = strErrorCode;

                        strMyError = GetErrorCode(0);
                        strUserError = String.Format("{0} Failed to {1} - {2}",
                            strMyError.ToString(), strSource.ToString(), String.Format("Invalid operation - Function cannot be supported by current control type {0}", System.Enum.GetName(typeof(ControlTypeEnum), intControlType)));
                        throw new System.NotSupportedException(strUserError.ToString());
                    }
                }
            }
            catch (System.Exception)
            {
                // Rethrows unchanged; finally still releases the lock.
                throw;
            }
            finally
            {
                Monitor.Exit(MonitorObject);
            }
        }

        /// <summary>
        /// Exact-match form of the method above, with the same message and exception type on
        /// failure.
        /// </summary>
        protected void ValidateControlType(int intControlType, string strSource)
        {
            string strMyError = null;
            string strUserError = null;
            string strErrorCode = null;

            Monitor.Enter(MonitorObject);

            try
            {
                if ((int)m_enControlType != intControlType)
                {
                    strErrorCode = "";
                    strMyError = strErrorCode;
                    strUserError = strErrorCode;

                    strMyError = GetErrorCode(0);
                    strUserError = String.Format("{0} Failed to {1} - {2}",
                        strMyError.ToString(), strSource.ToString(), String.Format("Invalid operation - Function cannot be supported by current control type {0}", System.Enum.GetName(typeof(ControlTypeEnum), intControlType)));
                    throw new System.NotSupportedException(strUserError.ToString());
                }
            }
            catch (System.Exception)
            {
                throw;
            }
            finally
            {
                Monitor.Exit(MonitorObject);
            }
        }

        /// <summary>
        /// Looks up m_arFunctionList at the numeric value of enFeatureSet and converts the entry
        /// with Convert.ToBoolean. A false entry raises NotSupportedException saying the current NC
        /// version cannot support the function. An index outside the array makes Array.GetValue
        /// throw, and that exception is rethrown as it is.
        /// </summary>
        protected void ValidateFeatureSet(FeatureSetEnum enFeatureSet, string strSource)
        {
            Monitor.Enter(MonitorObject);

            try
            {
                string strMyError, strErrorCode, strUserError;
                bool blnSupported = false;
                int intFeatureSet = (int)enFeatureSet;

                blnSupported = Convert.ToBoolean(m_arFunctionList.GetValue((int)enFeatureSet));

                if (!blnSupported)
                {
                    strErrorCode = "";
                    strMyError = strErrorCode;
                    strUserError = strErrorCode;

                    strMyError = GetErrorCode(0);
                    strUserError = String.Format("{0} Failed to {1} - {2}",
                                    strMyError.ToString(), strSource.ToString(), "Invalid operation - Function cannot be supported by current NC version");
                    throw new System.NotSupportedException(strUserError.ToString());
                }
            }
            catch (System.Exception)
            {
                throw;
            }
            finally
            {
                Monitor.Exit(MonitorObject);
            }
        }

        /// <summary>
        /// Accepts exactly the Int16 range -32768 to 32767 with one unsigned comparison: adding
        /// 32768 maps that range onto 0..65535, and anything below it wraps to a huge uint.
        /// Examples: 32767 gives 65535 and passes; 32768 gives 65536 and fails; -32769 gives -1,
        /// read as 4294967295, and fails. Values near Int32.MaxValue wrap negative in the default
        /// unchecked context and also fail. The message uses "Failed in" rather than "Failed to".
        /// </summary>
        protected void ValidateShortDataType(string strSource, int intValue)
        {
            Monitor.Enter(MonitorObject);

            try
            {
                // If the value cannot fit its corresponding short data type, throw an application
                // exception.
                if ((uint)(intValue + 32768) > 65535)
                {
                    string strMyError, strErrorCode, strUserError;

                    strErrorCode = "";
                    strMyError = strErrorCode;
                    strUserError = strErrorCode;

                    strMyError = GetErrorCode(0);
                    int intParameters = intValue;
                    strUserError = String.Format("{0} Failed in {1} - {2}",
                                    strMyError.ToString(), strSource.ToString(), String.Format("Invalid operation - Argument is out of range {0}", intParameters.ToString()));
                    throw new System.ApplicationException(strUserError.ToString());
                }
            }
            catch (System.Exception)
            {
                throw;
            }
            finally
            {
                Monitor.Exit(MonitorObject);
            }
        }

        /// <summary>
        /// Turns two attribute bit masks into letters, one per set bit, in a fixed order. Bits 0,
        /// 1, 2, 4, 6, 7, 8, 9, 25 and 29 of intValue1 give P, A, U, B, T, G, Q, Z, M and E. Bits 0
        /// and 3 to 10 of intValue2 give L, F, H, R, J, K, V, W and X. Finally bits 3 and 5 of
        /// intValue1 give N and C. Example: intValue1 5 and intValue2 1 give "PUL". Only P300
        /// controls are accepted.
        /// </summary>
        protected string ParseToolAttribute(int intValue1, int intValue2)
        {
            bool blnError = false;
            string strMyError = "", strMyParameters, strMyFunction;

            Monitor.Enter(MonitorObject);

            string strReturn = "";
            strMyParameters = strMyError;
            // Gives the method's signature text, such as the return type followed by the name and
            // parameter types, and uses it as the function name in logs.
            strMyFunction = System.Reflection.MethodBase.GetCurrentMethod().ToString();

            System.Exception theException = null;
            strReturn = "";

            try
            {
                string[] strMyParametersArray = new string[] { intValue1.ToString(), intValue2.ToString() };
                strMyParameters += "(";
                strMyParameters += string.Format("intValue1 {0}", strMyParametersArray[0]);
                strMyParameters += ", ";
                strMyParameters += string.Format("intValue2 {0}", strMyParametersArray[1]);
                strMyParameters += ") - ";
                // Starts as the signature plus parameter text. It serves as the "Failed to" text
                // for ThrowNE and has the return value appended in finally.
                strMyError = string.Format("{0}{1}", strMyFunction, strMyParameters);

                // The NotSupportedException raised here reaches the catch below, and
                // AllExceptionHandler rethrows it as NotSupportedException with the same message.
                if (!m_blnP300)
                    ThrowNE(strMyError, "Function cannot be supported in current control type");

                // Each block computes the mask 2^n for n in intLoop1 by square-and-multiply: the
                // radix is squared every step and multiplied into intConversion for each set bit
                // of n. Example n = 6 (binary 110): bit 0 clear, radix becomes 4; next bit set,
                // conversion 4, radix 16; next bit set, conversion 64; n reaches 0 and mask 64 is
                // tested. For n = 0 the loop exits at once with mask 1.
                uint intLoop1;
                double intRadix;
                double intConversion;

                intLoop1 = 0;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue1) != 0) { strReturn += "P"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                intLoop1 = 1;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue1) != 0) { strReturn += "A"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                intLoop1 = 2;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue1) != 0) { strReturn += "U"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                intLoop1 = 4;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue1) != 0) { strReturn += "B"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                intLoop1 = 6;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue1) != 0) { strReturn += "T"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                intLoop1 = 7;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue1) != 0) { strReturn += "G"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }
                intLoop1 = 8;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;
                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue1) != 0) { strReturn += "Q"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }
                intLoop1 = 9;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue1) != 0) { strReturn += "Z"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }
                // n = 25 gives 33554432 and n = 29 gives 536870912. Both fit in int, so the (int)
                // cast keeps the exact mask.
                intLoop1 = 25;
                intRadix = 2.0;
                intConversion = 1.0;

                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;
                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue1) != 0) { strReturn += "M"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                // Bit 26 is tested but appends an empty string, so it never changes the result.
                intLoop1 = 26;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue1) != 0) { strReturn += ""; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }
                intLoop1 = 29;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue1) != 0) { strReturn += "E"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                // From here the same masks are applied to intValue2 instead of intValue1.
                intLoop1 = 0;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue2) != 0) { strReturn += "L"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;

                }
                intLoop1 = 3;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue2) != 0) { strReturn += "F"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                intLoop1 = 4;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue2) != 0) { strReturn += "H"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                intLoop1 = 5;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue2) != 0) { strReturn += "R"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                intLoop1 = 6;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue2) != 0) { strReturn += "J"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                intLoop1 = 7;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue2) != 0) { strReturn += "K"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                intLoop1 = 8;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue2) != 0) { strReturn += "V"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                intLoop1 = 9;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue2) != 0) { strReturn += "W"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                intLoop1 = 10;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue2) != 0) { strReturn += "X"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                // The last two tests go back to intValue1, so N and C come after the intValue2
                // letters even though they are low bits of intValue1.
                intLoop1 = 3;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue1) != 0) { strReturn += "N"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }

                intLoop1 = 5;
                intRadix = 2.0;
                intConversion = 1.0;
                while (true)
                {
                    if ((intLoop1 & 1) != 0)
                        intConversion = intConversion * intRadix;

                    intLoop1 = intLoop1 >> 1;

                    if (intLoop1 == 0)
                    {
                        if (((int)intConversion & intValue1) != 0) { strReturn += "C"; }
                        break;
                    }
                    intRadix = intRadix * intRadix;
                }
                return strReturn;
            }
            catch (System.Exception ex)
            {
                theException = ex;
                blnError = true;
                AllExceptionHandler(strMyFunction, strMyParameters, theException);
            }
            finally
            {
                // Runs after the return value is set, so the logged text includes the final
                // letters. After an error, blnError keeps LogMessage from writing, since
                // AllExceptionHandler has logged already.
                strMyError += String.Format("Return {0} - ", strReturn.ToString());
                LogMessage(strMyFunction, strMyParameters, strMyError, LoggingLevelEnum.logGet, blnError);
                Monitor.Exit(MonitorObject);
            }
            return null;
        }

        private void ValidateDependencyFiles()
        {
            Monitor.Enter(MonitorObject);

            string strMyError, strMyParameters;
            string strParameters = "";
            strMyParameters = strParameters;
            strMyError = strParameters;

            string strFilePath = LocalPath("C:\\OSP-P\\Shareddll\\MDATAPI.dll");
            int intMajor = 0, intMinor = 0;
            int intBuild = 0, intRevision = 0;
            intMajor = 1;
            intMinor = 0;
            intBuild = 2;
            intRevision = 0;

            try
            {
                strMyParameters += "(";
                strMyParameters += ") - ";
                strMyError = string.Format("{0}", "Validate dependency files version");

                strParameters = String.Format("{0}.{1}.{2}.{3}",
                    intMajor.ToString(),
                    intMinor.ToString(),
                    intBuild.ToString(),
                    intRevision.ToString());
                string strRequiredVersion = string.Format("Lorvelio.CMDATAPI.dll requires {0} version {1} or above",
                    strFilePath, strParameters.ToString());

                if (!CheckFileVersion(strFilePath, intMajor, intMinor, intBuild, intRevision, false))
                {
                    ThrowAE(strMyError, strRequiredVersion);
                }

                m_blnValidateDependencyFiles = true;
            }
            catch (FileNotFoundException fnfEx)
            {
                string strError = string.Format("Lorvelio.CMDATAPI.dll requires {0} file.", fnfEx.Message);
                ThrowAE(strMyError, strError);
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format("Exception occurs in CBase::ValidateDependency() - {0}", ex.Message));
            }
            finally
            {
                Monitor.Exit(MonitorObject);
            }
        }

        /// <summary>
        /// The code is "E0102", then the class id, then the number padded to four digits. For
        /// example, 0 gives "0000".
        /// </summary>
        private string GetErrorCode(int intErrorCode)
        {
            return string.Format("E{0}{1}{2:0000}", "0102", m_strClassId, intErrorCode);
        }

        /// <summary>
        /// The number is offset by 5000, so 0 gives "5000".
        /// </summary>
        private string GetExceptionErrorCode(int intErrorCode)
        {
            // The 0000 and 000 formats apply to string arguments here and so leave "0102" and the
            // class id as they are. Only the number is padded.
            return string.Format("E{0:0000}{1:000}{2:0000}", "0102", m_strClassId, intErrorCode + 5000);
        }

        private string GetErrorNumberFromErrorMessage(string strErrorCode)
        {
            // Takes the first 12 characters. These cover "E", "0102", the class id and four digits
            // only when the class id is three characters long. A shorter input makes Substring
            // throw ArgumentOutOfRangeException.
            return strErrorCode.Substring(0, 12);
        }

        #region CFeatureAuthorization
        /// <summary>
        /// Appends four entries to the static m_arMasterFunctionList: a leading false, then whether
        /// CheckOut succeeded for the 8-digit tool ID, NC current alarm and user task I/O variable
        /// features, in that order. Each call appends another four. An ApplicationException from
        /// CheckOut counts as an unlicensed feature. Any other exception becomes an
        /// ApplicationException through ThrowAE; the outer catch sends it through
        /// AllExceptionHandler, and the remaining checks are skipped.
        /// </summary>
        private void CheckFeatures()
        {
            Monitor.Enter(MonitorObject);

            string strMyError, strParameters, strMyParameters;
            strParameters = "";
            strMyError = strParameters;
            strMyParameters = strParameters;
            string strMyFunction = "CheckFeature";

            bool blnSupported = false;
            string strException;
            Exception ex, ekm8DigitsToolID, eNCCurrentAlarmLicense, eUserTaskIOVariableLicense;

            try
            {
                strMyParameters += "(";
                strMyParameters += ") - ";

                string strLicenseFilePath = string.Format("check features in license file {0}", m_strLicenseFilePath.ToString());

                // Holds the first position of this call's entries, so the three feature flags
                // follow it.
                m_arMasterFunctionList.Add(false);

                m_strFeatureName = "Lorvelio.MC.8DigitsToolID";
                m_strFeatureVersion = "1.0";
                m_strFeatureLabel = "8DigitsToolID";

                try
                {
                    // CheckOut signals a missing license with ApplicationException, which the next
                    // catch records as false rather than as an error.
                    m_objLicensingMgr.CheckOut(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFilePath);
                    blnSupported = true;
                }
                catch (ApplicationException theException)
                {
                    //Ok, just not there means no license for the feature.
                    blnSupported = false;
                    ekm8DigitsToolID = theException;
                }
                catch (System.Exception ex1)
                {
                    ex = ex1;
                    ekm8DigitsToolID = ex;
                    strException = string.Format("Failed to check 8 Digits Tool ID feature - {0}", ex.Message);
                    ThrowAE(strException, "");
                }
                // blnSupported is assigned on both non-throwing paths just above, so no result
                // carries over from an earlier feature.
                m_arMasterFunctionList.Add((blnSupported));

                m_strFeatureName = "Lorvelio.CMDATAPI.NCCurrentAlarm";
                m_strFeatureVersion = "1.0";
                m_strFeatureLabel = "NCCurrentAlarm";
                try
                {
                    m_objLicensingMgr.CheckOut(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFilePath);
                    blnSupported = true;
                }
                catch (ApplicationException theException1)
                {
                    //Ok, just not there means no license for the feature.
                    blnSupported = false;
                    eNCCurrentAlarmLicense = theException1;
                }
                catch (System.Exception ex2)
                {
                    ex = ex2;
                    eNCCurrentAlarmLicense = ex;
                    strException = string.Format("Failed to check NC Current Alarm - {0}", ex.Message);
                    ThrowAE(strException, "");
                }
                m_arMasterFunctionList.Add((blnSupported));

                m_strFeatureName = "Lorvelio.MC.UserTaskIOVariable";
                m_strFeatureVersion = "1.0";
                m_strFeatureLabel = "UserTaskIOVariable";

                try
                {
                    m_objLicensingMgr.CheckOut(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFilePath);

                    blnSupported = true;
                }
                catch (ApplicationException theException2)
                {
                    //Ok, just not there means no license for the feature.
                    blnSupported = false;
                    eUserTaskIOVariableLicense = theException2;
                }
                catch (System.Exception ex3)
                {
                    ex = ex3;
                    eUserTaskIOVariableLicense = ex;
                    strException = string.Format("Failed to check External I/O Variable - {0}", ex.Message);
                    ThrowAE(strException, "");
                }
                m_arMasterFunctionList.Add((blnSupported));
            }
            catch (System.Exception ex4)
            {
                ex = ex4;
                AllExceptionHandler(strMyFunction, strMyParameters, ex);
            }
            finally
            {
                LogMessage(strMyFunction, strMyParameters, LoggingLevelEnum.logAll);
                Monitor.Exit(MonitorObject);
            }
        }
        #endregion

        /// <summary>
        /// Writes intValue as a string value named OSPCONTROL under strRegistryKey in the current
        /// user hive. The subkey is opened for writing, or created when OpenSubKey returns null.
        /// Success is logged at logSet with the key and value. Failures go through
        /// AllExceptionHandler, and blnError then suppresses the logSet entry.
        /// </summary>
        private void RegisterOSPControlType(string strRegistryKey, int intValue)
        {
            // Write to Registry
            Monitor.Enter(MonitorObject);

            string strMyError, strParameters, strMyParameters, strMyFunction;
            bool blnError = false;

            Microsoft.Win32.RegistryKey theRegistryKey = null;

            strMyParameters = "";
            strParameters = strMyParameters;
            strMyError = strMyParameters;

            strMyFunction = System.Reflection.MethodBase.GetCurrentMethod().ToString();

            try
            {
                strMyParameters += "(";
                strMyParameters += string.Format("strRegistryKey {0}", strRegistryKey);
                strMyParameters += ", ";
                strMyParameters += String.Format("intValue {0}", intValue.ToString());
                strMyParameters += ") - ";

                strParameters += String.Format("write registry {0} value = {1}", strRegistryKey, intValue.ToString());

                // Does the subkey exist?
                theRegistryKey = Microsoft.Win32.Registry.CurrentUser;
                // The true argument asks for write access, which SetValue below needs.
                theRegistryKey = theRegistryKey.OpenSubKey(strRegistryKey, true);

                // If the subkey does not exist, then create it for the first time
                if (null == theRegistryKey)
                {
                    // CreateSubKey returns the key opened for writing and creates any missing keys
                    // along the path.
                    theRegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(strRegistryKey);
                }

                // Passing intValue.ToString() stores a string value, so 2 is written as "2" rather
                // than as a number.
                theRegistryKey.SetValue("OSPCONTROL", intValue.ToString());
            }
            catch (System.Exception ex)
            {
                blnError = true;
                AllExceptionHandler(strMyFunction, strMyParameters, ex);
            }
            finally
            {
                LogMessage(strMyFunction, strMyParameters, strParameters, LoggingLevelEnum.logSet, blnError);
                Monitor.Exit(MonitorObject);
            }
        }

        #region Dispose
        /// <summary>
        /// Override point for derived classes. A true flag means the call came from Dispose() and
        /// ReleaseResources runs. MarshalAs U1 marshals the flag as a one-byte boolean.
        /// </summary>
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool blnDisposing)
        {
            if (blnDisposing)
            {
                // ReleaseResources has an empty body, so nothing is freed at this level.
                ReleaseResources();
            }
        }

        /// ---------------------------------------------------------------------------------------
        /// <summary>
        /// Conventional method for Disposal
        /// </summary>
        /// ---------------------------------------------------------------------------------------
        public void Dispose()
        {
            // Calls the virtual overload so derived classes run their cleanup, then tells the
            // garbage collector not to finalize this object.
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion
    }
}
