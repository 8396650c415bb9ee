// Stands in for the Autodiscover part of the EWS Managed API (Microsoft.Exchange.WebServices.Autodiscover).
// Autodiscover asks the mail domain's servers for the service address; there are none here, so the
// stand-in finds a mailbox only where the caller names it: a service Url pointing at the mailbox folder.
using System;
using Microsoft.Exchange.WebServices.Data;

namespace Microsoft.Exchange.WebServices.Autodiscover
{
    public class AutodiscoverService
    {
        public Uri GetEwsUrl(string emailAddress, AutodiscoverRedirectionUrlValidationCallback validateRedirectionUrlCallback)
        {
            if (string.IsNullOrWhiteSpace(emailAddress) || !emailAddress.Contains("@"))
                throw new ServiceRequestException($"'{emailAddress}' is not a valid e-mail address for Autodiscover.");
            string domain = emailAddress.Substring(emailAddress.IndexOf('@') + 1);
            throw new ServiceRequestException($"The Autodiscover service couldn't be located for {domain}: the stand-in has no Autodiscover servers; set the server URL to the mailbox folder.");
        }
    }
}
