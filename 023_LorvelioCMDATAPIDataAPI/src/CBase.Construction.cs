using System;
using System.Collections;
using System.IO;
using System.Reflection;
using System.Security;
using System.Threading;
using Lorvelio.CMDATAPI.Enumerations;
using Lorvelio.DataApi;
using Lorvelio.Licensing;
using Microsoft.Win32;

namespace Lorvelio.CMDATAPI.DataAPI
{
    public abstract partial class CBase
    {
        /// <summary>
        /// Controller data API shared by every instance. Created by the first construction that
        /// passes the licence check.
        /// </summary>
        protected static CApi m_objApi;

        protected const short NC_RUN = 0;
        protected const short NC_PLC = 2;
        protected const short NC_COM = 14;

        private const string m_strRegistryThincApi = "SOFTWARE\\VELNENEX\\Thinc-API";
        private const string m_strRegistryThincApiOspControl = "OSPCONTROL";
        private const string m_strRegistryThincApiMicronSpec = "MICRON";

        /// <summary>
        /// For the classes that have no constructor of their own: they are named by their type.
        /// </summary>
        protected CBase() : this("000", "CBase")
        {
            m_strClassName = GetType().Name;
        }

        protected CBase(string strClassId, string strClassName) : this(strClassId, strClassName, null)
        {
        }

        /// <summary>
        /// The first construction in a process validates the dependency file, reads the control type
        /// from the registry and checks out the licence; the checks run again on the next
        /// construction if any of them throws. A licence refusal leaves as the ApplicationException
        /// of the licence manager.
        /// </summary>
        protected CBase(string strClassId, string strClassName, string strLoggingName)
        {
            MonitorObject = new object();
            if (IOLocking == null) IOLocking = new object();
            m_enLoggingLevel = LoggingLevelEnum.logSet;
            string strFunction = "New";
            string strParameters = "";
            bool blnError = false;

            Monitor.Enter(MonitorObject);
            try
            {
                if (strLoggingName == null) strLoggingName = "";
                strParameters += "(";
                strParameters += string.Format("strClassId {0}", strClassId.ToString());
                strParameters += ", ";
                strParameters += string.Format("strClassName {0}", strClassName.ToString());
                strParameters += ", ";
                strParameters += string.Format("strLoggingName {0}", strLoggingName);
                strParameters += ") - ";
                m_strClassId = strClassId;
                m_strClassName = strClassName;

                try
                {
                    m_strEntryAssembly = Assembly.GetEntryAssembly().FullName;
                }
                catch (Exception)
                {
                    m_strEntryAssembly = "UNKNOWN ASSEMBLY";
                }

                // The first instance fixes the full logging name for the whole process.
                if (m_strFullLoggingName == null)
                {
                    m_strLoggingName = strLoggingName;
                    m_strFullLoggingName = string.Format("{0} - {1}", Assembly.GetExecutingAssembly().FullName,
                        m_strLoggingName.Trim().Length > 0 ? m_strLoggingName : m_strEntryAssembly);
                }

                if (m_objLoggingService == null)
                {
                    m_objLoggingService = new ApiLog2.CApiLog(ApiLog2.LoggingLevelEnum.logSet);
                }

                m_arFunctionList = Array.CreateInstance(typeof(bool), 10);
                m_strLicenseFilePath = LocalPath("D:\\Program files\\Lorvelio\\Licenses\\lorvelio.api.lic");

                if (!m_blnValidateDependencyFiles)
                {
                    ValidateDependencyFiles();
                }

                if (!m_blnCheckFeatures)
                {
                    LogMessage(strFunction, strParameters, LoggingLevelEnum.logAll);
                    DetectControlType();

                    m_arMasterFunctionList = new ArrayList();
                    m_objLicensingMgr = new CLicenseMgr();
                    Version objVersion = Assembly.GetExecutingAssembly().GetName().Version;
                    m_strFeatureVersion = string.Format("{0}.{1}", objVersion.Major, objVersion.Minor);
                    m_strFeatureName = "Lorvelio.CMDATAPI.All";
                    m_strFeatureLabel = "AllFeatures";
                    m_objLicensingMgr.CheckOut(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFilePath);
                    m_blnValidLicense = true;

                    CheckFeatures();
                    m_bln8DigitsToolID = (bool)m_arMasterFunctionList[(int)FeatureSetEnum.EightDigitsToolID];
                    m_objLicensingMgr = null;
                    m_blnCheckFeatures = true;
                }
                m_arMasterFunctionList.CopyTo(m_arFunctionList);

                if (m_objApi == null)
                {
                    m_objApi = new CApi(ToSecureString("ncm_data_api_func_tab"), ToSecureString(LocalPath("C:\\OSP-P\\SHAREDDLL\\MDATAPI.dll")));
                }
            }
            catch (Exception ex) when (ex is NotSupportedException || ex is ApplicationException)
            {
                blnError = true;
                throw;
            }
            catch (Exception ex)
            {
                blnError = true;
                AllExceptionHandler(strFunction, strParameters, ex);
            }
            finally
            {
                LogMessage(strFunction, strParameters, strFunction + strParameters, LoggingLevelEnum.logSet, blnError);
                Monitor.Exit(MonitorObject);
            }
        }

        /// <summary>
        /// Windows drive paths such as C:\OSP-P\... are looked up below the folder named by the
        /// LORVELIO_DRIVE_ROOT setting (environment), as &lt;root&gt;/C/OSP-P/...; without the
        /// setting the path is used as it is.
        /// </summary>
        protected static string LocalPath(string strPath)
        {
            string strRoot = Environment.GetEnvironmentVariable("LORVELIO_DRIVE_ROOT");
            if (string.IsNullOrEmpty(strRoot) || strPath.Length < 3 || strPath[1] != ':')
            {
                return strPath;
            }
            return Path.Combine(strRoot, strPath.Substring(0, 1).ToUpperInvariant() + strPath.Substring(2).Replace('\\', '/'));
        }

        private static SecureString ToSecureString(string strValue)
        {
            SecureString objSecure = new SecureString();
            foreach (char c in strValue)
            {
                objSecure.AppendChar(c);
            }
            return objSecure;
        }

        /// <summary>
        /// Reads the control type (one bit, the same numbers as ControlTypeEnum) and the micron
        /// option from HKEY_CURRENT_USER\SOFTWARE\VELNENEX\Thinc-API. Every failure leaves as a plain
        /// Exception that carries the message.
        /// </summary>
        private void DetectControlType()
        {
            RegistryKey objKey = null;
            try
            {
                objKey = Registry.CurrentUser.OpenSubKey(m_strRegistryThincApi);
                if (objKey == null)
                {
                    throw new ApplicationException("Cannot detect control type");
                }
                int intControl = Convert.ToInt32(objKey.GetValue(m_strRegistryThincApiOspControl, 0));
                if (intControl == 0 || !Enum.IsDefined(typeof(ControlTypeEnum), intControl))
                {
                    throw new ApplicationException(string.Format("Cannot detect control type {0}", intControl));
                }
                m_enControlType = (ControlTypeEnum)intControl;
                m_blnP300 = m_enControlType >= ControlTypeEnum.P300SLP;
                SetMicronOption(Convert.ToBoolean(objKey.GetValue(m_strRegistryThincApiMicronSpec, false)));
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message);
            }
            finally
            {
                if (objKey != null) objKey.Close();
            }
        }

        /// <summary>
        /// Rounds to intPrecision decimals with halves away from zero, e.g. 1.23456 to 3 decimals
        /// gives 1.235 and -1.23456 gives -1.235.
        /// </summary>
        protected double RoundToLarger(double dblValue, int intPrecision)
        {
            double dblHalfUnit = 5.0 / Math.Pow(10.0, intPrecision + 1);
            if (dblValue < 0)
            {
                dblHalfUnit = -dblHalfUnit;
            }
            return Math.Truncate((dblValue + dblHalfUnit) * Math.Pow(10.0, intPrecision)) / Math.Pow(10.0, intPrecision);
        }

        /// <summary>
        /// X, Y and Z are linear; the fourth to sixth axes are rotary.
        /// </summary>
        protected AxisTypeEnum GetAxisType(AxisIndexEnum enAxisIndex)
        {
            switch (enAxisIndex)
            {
                case AxisIndexEnum.X_Axis:
                case AxisIndexEnum.Y_Axis:
                case AxisIndexEnum.Z_Axis:
                    return AxisTypeEnum.Linear;
                case AxisIndexEnum.Fourth_Axis:
                case AxisIndexEnum.Fifth_Axis:
                case AxisIndexEnum.Sixth_Axis:
                    return AxisTypeEnum.Rotation;
            }
            throw new NotSupportedException(string.Format("Invalid axis index - {0}", (int)enAxisIndex));
        }

        /// <summary>
        /// The text the controller data API gives for a return code.
        /// </summary>
        protected string GetAPIErrorMessage(short nErrorCode)
        {
            string strFunctionName = "", strMessage = "", strError = "";
            int intError = 0;
            m_objApi.GetErrorMessage(nErrorCode, ref strFunctionName, ref strMessage, ref intError, ref strError, m_nSubSystem);
            return strMessage;
        }

        /// <summary>
        /// Number of workpiece zero offsets of the machine.
        /// </summary>
        protected int GetMaxZeroOffset()
        {
            return GetData("GetMaxZeroOffset", "() - ", strMessage =>
            {
                short nCount = 0;
                CheckErrorCode(m_objApi.GetSInt(2020, 0, 0, ref nCount, m_nSubSystem), strMessage);
                return (int)nCount;
            });
        }

        /// <summary>
        /// Runs one controller call under the instance lock with the usual exception handling, and
        /// logs its parameters and result at enLoggingLevel.
        /// </summary>
        protected T GetData<T>(string strSource, string strParameters, Func<string, T> fnRead, LoggingLevelEnum enLoggingLevel = LoggingLevelEnum.logGet)
        {
            Monitor.Enter(MonitorObject);
            bool blnError = false;
            string strMessage = strSource + strParameters;
            T objResult = default(T);
            try
            {
                objResult = fnRead(strMessage);
            }
            catch (Exception ex)
            {
                blnError = true;
                AllExceptionHandler(strSource, strParameters, ex);
            }
            finally
            {
                LogMessage(strSource, strParameters, strMessage + string.Format("Return {0} - ", objResult), enLoggingLevel, blnError);
                Monitor.Exit(MonitorObject);
            }
            return objResult;
        }

        /// <summary>
        /// The whole number the controller holds at intDataId, for a getter without parameters.
        /// </summary>
        protected int GetIntData(string strSource, int intDataId)
        {
            return GetData(strSource, "() - ", strMessage =>
            {
                int intValue = 0;
                CheckErrorCode(m_objApi.GetInt(intDataId, 0, 0, ref intValue, m_nSubSystem), strMessage);
                return intValue;
            });
        }

        /// <summary>
        /// The text the controller holds at intDataId, trimmed, for a getter without parameters.
        /// </summary>
        protected string GetTextData(string strSource, int intDataId)
        {
            return GetData(strSource, "() - ", strMessage =>
            {
                string strValue = "";
                CheckErrorCode(m_objApi.GetByString(intDataId, 0, 0, 0, ref strValue, m_nSubSystem), strMessage);
                return strValue.Trim();
            });
        }

        /// <summary>
        /// Maps a 0/1 value read from the controller; any other value is rejected.
        /// </summary>
        protected T ToState<T>(int intValue, T objOff, T objOn, string strMessage)
        {
            if (intValue != 0 && intValue != 1)
            {
                ThrowNE(strMessage, string.Format("Invalid return data: {0}", intValue));
            }
            return intValue == 1 ? objOn : objOff;
        }
    }
}
