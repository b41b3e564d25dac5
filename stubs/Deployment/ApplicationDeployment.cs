// Stand-in for ClickOnce's System.Deployment.Application, which Mono lacks, written from this program's
// calls (frmMain.UpdateApplication). The update location is the folder named by VALRELIO_UPDATE_LOCATION:
// without one, the program counts as not installed from an update location. An update is there when the
// program's file in that folder has a higher version than the running one; updating copies the folder's
// files over the program's folder, reporting progress on the caller's thread.
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Threading;

namespace System.Deployment.Application
{
    public delegate void DeploymentProgressChangedEventHandler(object sender, DeploymentProgressChangedEventArgs e);

    public class DeploymentProgressChangedEventArgs : ProgressChangedEventArgs
    {
        internal DeploymentProgressChangedEventArgs(long completed, long total)
            : base(total == 0 ? 100 : (int)(completed * 100 / total), null)
        {
            BytesCompleted = completed;
            BytesTotal = total;
        }

        public long BytesCompleted { get; }
        public long BytesTotal { get; }
    }

    public sealed class ApplicationDeployment
    {
        static string Location => Environment.GetEnvironmentVariable("VALRELIO_UPDATE_LOCATION");

        readonly Assembly program;

        ApplicationDeployment(Assembly program)
        {
            this.program = program;
        }

        public static bool IsNetworkDeployed => !string.IsNullOrEmpty(Location) && Directory.Exists(Location);

        // The deployment is that of the program asking for it.
        public static ApplicationDeployment CurrentDeployment
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                if (!IsNetworkDeployed) throw new InvalidOperationException("The application is not network deployed.");
                return new ApplicationDeployment(Assembly.GetCallingAssembly());
            }
        }

        public event DeploymentProgressChangedEventHandler UpdateProgressChanged;
        public event AsyncCompletedEventHandler UpdateCompleted;

        public bool CheckForUpdate()
        {
            string file = Path.Combine(Location, Path.GetFileName(program.Location));
            return AssemblyName.GetAssemblyName(file).Version > program.GetName().Version;
        }

        public void UpdateAsync()
        {
            AsyncOperation op = AsyncOperationManager.CreateOperation(null);
            string from = Location, to = Path.GetDirectoryName(program.Location);
            new Thread(() =>
            {
                Exception error = null;
                try
                {
                    string[] files = Directory.GetFiles(from, "*", SearchOption.AllDirectories);
                    long total = 0, done = 0;
                    foreach (string f in files) total += new FileInfo(f).Length;
                    byte[] buffer = new byte[1 << 20];
                    foreach (string f in files)
                    {
                        string target = Path.Combine(to, f.Substring(from.Length).TrimStart(Path.DirectorySeparatorChar));
                        Directory.CreateDirectory(Path.GetDirectoryName(target));
                        // A new file, not the old one rewritten: the running program keeps what it has loaded.
                        File.Delete(target);
                        using (FileStream src = File.OpenRead(f), dst = File.Create(target))
                        {
                            int n;
                            while ((n = src.Read(buffer, 0, buffer.Length)) > 0)
                            {
                                dst.Write(buffer, 0, n);
                                done += n;
                                var e = new DeploymentProgressChangedEventArgs(done, total);
                                op.Post(_ => UpdateProgressChanged?.Invoke(this, e), null);
                            }
                        }
                    }
                }
                catch (Exception ex)
                {
                    error = ex;
                }
                op.PostOperationCompleted(_ => UpdateCompleted?.Invoke(this, new AsyncCompletedEventArgs(error, false, null)), null);
            }) { IsBackground = true }.Start();
        }
    }
}
