/*
 * Declares a document service that adds no members to XDSDocumentBaseService.
 */
using DMPLibrary.SoapService;
using DMPLibrary.Tools;
using DMPLibrary.VIHF;
using System.Web.Services.Protocols;

namespace DMPLibrary.ServicesDMP
{
    public class UpdateMetadonneesDocument : XDSDocumentBaseService
    {
    }
}
