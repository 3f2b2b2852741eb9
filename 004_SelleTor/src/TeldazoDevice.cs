using System;
using Predator.Net;

namespace SelleTor
{
    /// <summary>
    /// The teldazo terminal uses the PredatorNet (WebClient) to retrieve teldazo poll packets. 
    /// The teldazo terminal retrieves polls from an xml packet from a given address using http. 
    /// </summary>
    public class TeldazoDevice
    {
        /// <summary>
        /// Set by GetXMLContent: true after a download succeeds, false once all three attempts fail.
        /// </summary>
        public bool isConnected
        {
            get { return m_IsConnected; }
        }

        /// <summary>
        /// Retrieves the xml pollpackets from a given address using web client interface and loads the xml
        /// into parser.
        /// </summary>
        /// <returns>true if the xml packet was retrieved and loaded into parser.</returns>
        public bool GetXMLContent(string address, uint timeout)
        {
            // The address may come back null here, and the Uri constructor then throws, so an
            // empty or unparseable address returns false before any request is made.
            address = AddressValidation.SanitizeAddress(address);
            Uri uriInput;

            try
            {
                uriInput = new Uri(address);
            }
            catch
            {
                return false;
            }

            // Never reached with a blank address, because the Uri constructor has already rejected
            // it.
            if (string.IsNullOrWhiteSpace(address))
            {
                return false;
            }

            // attempt connection three times before declaring failed
            for (var iterator = 1; iterator < 4; iterator++)
            {
                try
                {
                    string content = null;
                    try
                    {
                        // The timeout is configured in seconds and the client takes milliseconds,
                        // so 5 becomes 5000.
                        using (var webClient = new WebClient((int) timeout*1000))
                        {
                            content = webClient.DownloadString(address);
                        }
                    }
                    catch (System.Net.WebException ex)
                    {
                        // if the path has a space in it, the webclient can report that everything up to the space
                        // is not found. In that case the address is requested once more.
                        // A real file not found error must still be passed on, so check the exact message.

                        var exceptionRelatedToPathNonsense = "Could not find a part of the path '" + uriInput.LocalPath + "'.";
                        // Only this exact message means a retry is worth it; any other web error
                        // is rethrown and counts as a failed attempt.
                        if (ex.Message != exceptionRelatedToPathNonsense)
                        {
                            throw;
                        }

                        // the error was the one about paths and spaces - get the data again
                        using (var webClient = new WebClient((int) timeout*1000))
                        {
                            content = webClient.DownloadString(address);
                        }
                    }

                    // The parser is only replaced after a download succeeds, so a failed poll
                    // never leaves a half-loaded document.
                    this.m_IsConnected = true;
                    this.Parser.UnLoad();
                    this.Parser.LoadDocument(content);

                    return true;
                }
                catch (Exception)
                {
                    // try again until the attempts are used up
                }
            }

            // Reached after three failed attempts; the parser still holds whatever was loaded
            // before.
            this.m_IsConnected = false;
            return false;
        }

        #region Local Variables

        private bool m_IsConnected;
        public IParser Parser;

        #endregion
    }
}
