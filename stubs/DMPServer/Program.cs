// Starts the shared-record stand-in alone, with the settings of DMPServer.exe.config.
using System;
using System.Configuration;
using System.Threading;

namespace DMPServer
{
    static class Program
    {
        static void Main()
        {
            using (ServeurDMP serveur = new ServeurDMP(ConfigurationManager.AppSettings["DMP_Domain"], ConfigurationManager.AppSettings["DossierCertificats"]))
            {
                Console.WriteLine("DMPServer : services sur " + serveur.domaine);
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }
}
