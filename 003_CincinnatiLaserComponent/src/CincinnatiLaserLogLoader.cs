/*
 * Downloads log text with up to three attempts and returns a machine state paired with the
 * content. Timeouts are retried without logging. Other web errors are logged through the parent
 * terminal and counted, and that count decides which failure state is returned.
 */
using System;
using System.Net;
using Predator.CNCService.Plugins.DataContracts;
using Predator.CNCService.Plugins.State_Machines;
using Predator.Net;

namespace CincinnatiLaserComponent
{
    public class CincinnatiLaserLogLoader
    {
        private CincinnatiLaserTerminal m_ParentTerminal;

        public CincinnatiLaserLogLoader(CincinnatiLaserTerminal parentTerminal)
        {
            this.m_ParentTerminal = parentTerminal;
        }

        public Tuple<MachineState, string> GetWebContentThreeTries(string logLocation, int timeoutInSeconds = 5)
        {
            var failedAttempts = 0;

            for (var i = 0; i < 3; i++)
            {
                try
                {
                    string webContent;
                    // The seconds argument is multiplied by 1000 before it reaches the client, so
                    // the default 5 becomes 5000.
                    using (var client = new Predator.Net.WebClient(timeoutInSeconds * 1000))
                    {
                        webContent = client.DownloadString(logLocation);
                    }

                    // Whitespace-only content is treated like no answer: the next attempt runs and
                    // no failure is counted.
                    if (webContent.Trim() != string.Empty)
                    {
                        return new Tuple<MachineState, string>(MachineState.Success, webContent);
                    }
                }
                catch (WebException ex)
                {
                    if (ex.Status == WebExceptionStatus.Timeout)
                    {
                        // Timeouts are neither logged nor counted, so three timeouts end in
                        // Communication_Error.
                        continue;
                    }
                    m_ParentTerminal.LogErrorMessage(ex.Message);
                    failedAttempts++;
                }
                catch (Exception)
                {
                    failedAttempts++;
                }
            }

            // One counted exception among the attempts is enough for Failure_Throughput, even if
            // the other attempts timed out or came back blank.
            if (failedAttempts > 0)
            {
                return new Tuple<MachineState, string>(MachineState.Failure_Throughput, string.Empty);
            }

            return new Tuple<MachineState, string>(MachineState.Communication_Error, string.Empty);            
        } 
    }
}
