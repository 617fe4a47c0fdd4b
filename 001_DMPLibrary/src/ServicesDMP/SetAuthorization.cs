using System;
using System.Web.Services.Protocols;
using DMPLibrary.VIHF;
using DMPLibrary.Tools;
using System.Diagnostics;
using System.Windows.Forms;
using DMPLibrary.SoapService;
using DMPLibrary.HabilitationService;

namespace DMPLibrary.ServicesDMP
{
    /// <summary>
    /// Grants or revokes the treating physician role on a patient's record through the habilitation
    /// web service, reporting any failure in a message box rather than by exception.
    /// </summary>
    public class SetAuthorization : BaseService
    {
        /// <summary>
        /// Returns true only when the service answers with status "DMPOk"; every other status or
        /// any exception yields false after a message box is shown.
        /// </summary>
        public bool launchExample(bool useCPS, actionType action, bool medecin_traitant)
        {
            try
            {
                System.Console.WriteLine("\nDebut de l'exemple d'ajout d'autorisation");

                Program.ts.TraceEvent(TraceEventType.Information, 0, "Debut de l'exemple d'ajout d'autorisation");

                /* Cette clef est a renseigner si vous n'utilisez pas une carte CPS ou si vous ne voulez pas que
                 * le systeme demande le code porteur. */
                Boolean carteASN1 = (!useCPS);

                /* Chargement du certificat, de la carte CPS et du certificat associe */
                loadCertificates(useCPS);

                /* Creation de l'entete VIHF */
                Program.ts.TraceEvent(TraceEventType.Information, 0, "Creation de l'object VIHF");
                // Certificates must be loaded before the VIHF header is built and the service is
                // created, since both use the loaded certificates.
                VIHF.VIHF vihf = getVIHF();
                System.Console.WriteLine("VIHF cree");

                /* Creation du service : signature chargee dans l'entee vihf */
                HabilitationSoapService habilService = new HabilitationSoapService(authCertificate);

                System.Console.WriteLine("Service Habilitation cree");

                /* Execution de la requete */
                HabilitationService.WebServiceResponse reponse = habilService.setAuthorization(action, roleType.MEDECIN_TRAITANT, medecin_traitant, signatureCertificate, vihf, carteASN1, useCPS);

                /* Affichage du status */
                System.Console.WriteLine("status=" + reponse.status);
                System.Console.WriteLine("context=" + reponse.context);
                Program.ts.TraceEvent(TraceEventType.Information, 0, "status=" + reponse.status);
                Program.ts.TraceEvent(TraceEventType.Information, 0, "context=" + reponse.context);

                // The comparison is exact and case sensitive, so any other status text counts as a
                // failure.
                if (reponse.status == "DMPOk")
                {
                    return true;
                }
                else
                {
                    // The service context text is shown as the message body and the status as the
                    // caption.
                    MessageBox.Show(reponse.context, reponse.status, MessageBoxButtons.OK);
                    return false;
                }

            }
            catch (Exception e)
            {
                // Exceptions are wrapped in a "DMPSystemError" entry so they are shown the same
                // way as service errors; only one level of inner exception message is appended.
                tErreursDMP erreurDMP = new tErreursDMP();
                erreurDMP.CodeErreur = "DMPSystemError";
                if (e.InnerException != null)
                    erreurDMP.LibelleErreur = e.Message + " : " + e.InnerException.Message;
                else
                    erreurDMP.LibelleErreur = e.Message;
                MessageBox.Show(erreurDMP.LibelleErreur, erreurDMP.CodeErreur, MessageBoxButtons.OK);
                return false;
            }
        }
    }
}
