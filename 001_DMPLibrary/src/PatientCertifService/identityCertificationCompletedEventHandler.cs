/*
 * Signature of handlers for the completion of the asynchronous identity certification call.
 */
namespace DMPLibrary.PatientCertifService
{
    public delegate void identityCertificationCompletedEventHandler(object sender, identityCertificationCompletedEventArgs e);
}
