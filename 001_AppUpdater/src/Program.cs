using System;
using System.IO;
using System.Diagnostics;

namespace AppUpdater
{
    /// <summary>
    /// Copies the unpacked update from BaseDirectory\Update\Unzip over the application's own files,
    /// then starts the main executable.
    /// </summary>
    class Program
    {
        /// <summary>
        /// Copies the update folder's files over the program's, then starts SYMETRO.exe.
        /// </summary>
        static void Main(string[] args)
        {
            try
            {
                string UpdateFolder = AppDomain.CurrentDomain.BaseDirectory + "Update\\Unzip";
                string NewFile = "";
                string CopyPath = "";

                if (Directory.Exists(UpdateFolder))
                {
                    // Only files directly in the folder are copied; subfolders are not recursed
                    // into.
                    string[] Files = Directory.GetFiles(UpdateFolder);

                    Console.WriteLine("SELDAREX CLRM updating...");
                    System.Threading.Thread.Sleep(2000);

                    foreach (string path in Files)
                    {
                        NewFile = Path.Combine(UpdateFolder, Path.GetFileName(path));
                        CopyPath = AppDomain.CurrentDomain.BaseDirectory + Path.GetFileName(path);

                        Console.WriteLine("Copying " + Path.GetFileName(path) + "...");
                        // Overwrite is enabled, so an existing file of the same name is replaced;
                        // a locked target is reported and skipped so the remaining copies go on.
                        try
                        {
                            File.Copy(NewFile, CopyPath, true);
                        }
                        catch (IOException copyEx)
                        {
                            Console.WriteLine(copyEx.Message);
                        }
                        System.Threading.Thread.Sleep(1000);
                    }

                    // Relative name, resolved against the current working directory, which may
                    // differ from BaseDirectory.
                    Process.Start("SYMETRO.exe");
                }
                else 
                {
                    Console.WriteLine(UpdateFolder + " path not found.");
                    System.Threading.Thread.Sleep(5000);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message.ToString());
                // The pause keeps the message readable before the console window closes.
                System.Threading.Thread.Sleep(5000);
            }
        }
    }
}
