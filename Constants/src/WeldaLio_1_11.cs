/*
 * Supports a plugin's licensing flow: queued message dialogs and a license-gated popup built on
 * PopupBase, per-project activation files read and written with a SymmetricKey, and registration
 * or renewal of license codes through server clients. LicenseService removes every match of
 * TextCleaner.wo from a code and checks its format locally before any client call, reports
 * failures through a MessageLog, and writes the updated registration to LicenseStorage after a
 * successful renewal. FileIO and ProcessLauncher report failure through a false return instead of
 * an exception. LicenseRecord only holds license fields behind getter and setter pairs.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using System.Xml.Serialization;
using Microsoft.Win32;
using WeldaLio.Bo;
using WeldaLio.Bo.Core;
using WeldaLio.Bo.Core.Local;
using WeldaLio.Bo.PluginsXml;
using WeldaLio.Constants;
using WeldaLio.Forms;
using WeldaLio.Services;

/// <summary>
/// Thread-safe first-in, first-out queue of texts, each shown in its own modal FormMessageBox under
/// one shared title.
/// </summary>
internal sealed class MessageBoxQueue : PopupBase
{
    public MessageBoxQueue(string title)
    {
        this.title = title;
    }

    /// <summary>
    /// The lock is held only for the Add, so a producer never waits for an open dialog to close.
    /// </summary>
    public void EnqueueMessage(string message)
    {
        List<string> lockObject = this.messages;
        Monitor.Enter(lockObject);
        try
        {
            this.messages.Add(message);
        }
        finally
        {
            Monitor.Exit(lockObject);
        }
    }

    /// <summary>
    /// The whole array is added under one lock, so messages from another thread cannot land between
    /// its items; order within the array is kept.
    /// </summary>
    public void EnqueueMessages(string[] messageList)
    {
        List<string> lockObject = this.messages;
        Monitor.Enter(lockObject);
        try
        {
            this.messages.AddRange(messageList);
        }
        finally
        {
            Monitor.Exit(lockObject);
        }
    }

    /// <summary>
    /// The answer can be out of date as soon as the lock is released, because another thread may
    /// enqueue right after.
    /// </summary>
    private bool IsQueueEmpty()
    {
        List<string> lockObject = this.messages;
        Monitor.Enter(lockObject);
        bool result;
        try
        {
            bool flag = this.messages.Count == 0;
            result = flag;
        }
        finally
        {
            Monitor.Exit(lockObject);
        }
        return result;
    }

    /// <summary>
    /// Takes from the front to keep arrival order; RemoveAt(0) shifts every remaining item down by
    /// one. On an empty list the index access throws, so callers must check IsQueueEmpty first.
    /// </summary>
    private string DequeueMessage()
    {
        List<string> lockObject = this.messages;
        Monitor.Enter(lockObject);
        string result;
        try
        {
            string message = this.messages[0];
            this.messages.RemoveAt(0);
            result = message;
        }
        finally
        {
            Monitor.Exit(lockObject);
        }
        return result;
    }

    /// <summary>
    /// The emptiness check runs again after each dialog closes, so a message enqueued while a
    /// dialog is open is still shown before the method returns. Check and dequeue take the lock
    /// separately, so this loop expects to be the only code removing messages.
    /// </summary>
    protected override void ShowQueuedMessages()
    {
        while (!this.IsQueueEmpty())
        {
            // The using disposes each form as soon as its ShowDialog returns, before the next
            // message is taken.
            using (FormMessageBox formMessageBox = new FormMessageBox(this.DequeueMessage(), this.title, true))
            {
                formMessageBox.ShowDialog();
            }
        }
    }

    private readonly string title;

    /// <summary>
    /// Serves both as the queue and as the lock object; being readonly, the lock target never
    /// changes.
    /// </summary>
    private readonly List<string> messages = new List<string>();
}

/// <summary>
/// Shows PopupForm of the chosen PopupType only after a LicenseChecker built for the platform and
/// project accepts; otherwise it may end the whole process.
/// </summary>
internal sealed class PopupLauncher : PopupBase
{
    public PopupLauncher(PlatformType platformType, PopupType popupType, Guid projectId, PluginOptions pluginOptions)
    {
        this.popupType = popupType;
        this.projectId = projectId;
        this.pluginOptions = pluginOptions;
        // Windows Forms modal dialogs, such as the one LaunchPopup opens, need a single-threaded
        // apartment, and ApartmentState.STA is the value given to yz here.
        this.yz(ApartmentState.STA);
        this.platformType = platformType;
    }

    /// <summary>
    /// The checker is built from the platform, the project id and pluginOptions.zy(), and the same
    /// checker is passed into PopupForm. The nested usings keep it alive until the form has closed.
    /// </summary>
    protected override void LaunchPopup()
    {
        using (LicenseChecker checker = new LicenseChecker(this.platformType, this.projectId, this.pluginOptions.zy()))
        {
            if (!checker.aod(AppPaths.sw()))
            {
                // Environment.Exit does not return and ends the process with code 0. Under any
                // other close behaviour the popup is skipped and the method returns quietly.
                if (this.pluginOptions.zy().HowToClose == PopupCloseBehavior.CloseSoftware)
                {
                    Environment.Exit(0);
                }
                return;
            }
            using (PopupForm popupForm = new PopupForm(this.pluginOptions, checker, this.popupType))
            {
                popupForm.ShowDialog();
            }
        }
    }

    private readonly PopupType popupType;

    private readonly Guid projectId;

    private readonly PluginOptions pluginOptions;

    private readonly PlatformType platformType;
}

/// <summary>
/// Keeps one activation file per platform and project: the folder comes from AppPaths.sq and the
/// file name from FileNames.lj(). Saving and loading both go through the base class with one shared
/// XmlSerializer and a caller-supplied key.
/// </summary>
internal sealed class ActivationStore : FileStoreBase
{
    public ActivationStore(PlatformType platformType, Guid projectId)
    {
        string path = AppPaths.sq(platformType, projectId);
        this.ado(Path.Combine(path, FileNames.lj()));
    }

    public bool SaveActivation(SymmetricKey key, LocalActivation activation)
    {
        return this.adp(ActivationStore.ActivationSerializer, key, activation);
    }

    /// <summary>
    /// Returns false with activation left null when adq fails or the stored CurrentBindings do not
    /// equal the given bindings under Equals. So a readable file recorded for other bindings is
    /// refused, not returned.
    /// </summary>
    public bool TryLoadActivation(SymmetricKey key, PlatformBindings bindings, out LocalActivation activation)
    {
        activation = null;
        object data;
        if (!this.adq(ActivationStore.ActivationSerializer, key, out data))
        {
            return false;
        }
        LocalActivation localActivation = (LocalActivation)data;
        if (!bindings.Equals(localActivation.CurrentBindings))
        {
            return false;
        }
        activation = localActivation;
        return true;
    }

    /// <summary>
    /// FromTypes with a single type returns a one-element array, and element 0 is its serializer.
    /// It is built once per process and shared by every instance.
    /// </summary>
    private static readonly XmlSerializer ActivationSerializer = XmlSerializer.FromTypes(new Type[]
    {
        typeof(LocalActivation)
    })[0];
}

/// <summary>
/// Mutable holder of license fields with no logic. Until set, Guids are Guid.Empty, DateTime is
/// DateTime.MinValue, nullable dates are null, ints are 0 and reference fields are null. Setters
/// store values as given, without range checks. The computers pair and the seats pair are
/// independent fields.
/// </summary>
internal sealed class LicenseRecord
{
    public Guid GetLicenseId()
    {
        return this.licenseId;
    }

    public void SetLicenseId(Guid value)
    {
        this.licenseId = value;
    }

    private Guid licenseId = default(Guid);

    public Guid GetProductId()
    {
        return this.productId;
    }

    public void SetProductId(Guid value)
    {
        this.productId = value;
    }

    private Guid productId = default(Guid);

    public Guid GetActivationId()
    {
        return this.activationId;
    }

    public void SetActivationId(Guid value)
    {
        this.activationId = value;
    }

    private Guid activationId = default(Guid);

    public DateTime GetIssuedDate()
    {
        return this.issuedDate;
    }

    public void SetIssuedDate(DateTime value)
    {
        this.issuedDate = value;
    }

    private DateTime issuedDate = default(DateTime);

    public LicenseType GetLicenseType()
    {
        return this.licenseType;
    }

    public void SetLicenseType(LicenseType value)
    {
        this.licenseType = value;
    }

    private LicenseType licenseType = default(LicenseType);

    public LicenseType GetRenewalType()
    {
        return this.renewalType;
    }

    public void SetRenewalType(LicenseType value)
    {
        this.renewalType = value;
    }

    private LicenseType renewalType = default(LicenseType);

    public LicenseExpirationType GetExpirationType()
    {
        return this.expirationType;
    }

    public void SetExpirationType(LicenseExpirationType value)
    {
        this.expirationType = value;
    }

    private LicenseExpirationType expirationType = default(LicenseExpirationType);

    public int GetMaxComputers()
    {
        return this.maxComputers;
    }

    public void SetMaxComputers(int value)
    {
        this.maxComputers = value;
    }

    private int maxComputers;

    public int GetComputersInUse()
    {
        return this.computersInUse;
    }

    public void SetComputersInUse(int value)
    {
        this.computersInUse = value;
    }

    private int computersInUse;

    public DateTime? GetExpirationDate()
    {
        return this.expirationDate;
    }

    public void SetExpirationDate(DateTime? value)
    {
        this.expirationDate = value;
    }

    private DateTime? expirationDate = null;

    public LicenseOwner GetOwner()
    {
        return this.owner;
    }

    public void SetOwner(LicenseOwner value)
    {
        this.owner = value;
    }

    private LicenseOwner owner;

    public int GetSeatLimit()
    {
        return this.seatLimit;
    }

    public void SetSeatLimit(int value)
    {
        this.seatLimit = value;
    }

    private int seatLimit;

    public int GetUsedSeats()
    {
        return this.usedSeats;
    }

    public void SetUsedSeats(int value)
    {
        this.usedSeats = value;
    }

    private int usedSeats;

    public DateTime? GetRenewalDate()
    {
        return this.renewalDate;
    }

    public void SetRenewalDate(DateTime? value)
    {
        this.renewalDate = value;
    }

    private DateTime? renewalDate = null;

    public PublicProductVersionShort GetProductVersion()
    {
        return this.productVersion;
    }

    public void SetProductVersion(PublicProductVersionShort value)
    {
        this.productVersion = value;
    }

    private PublicProductVersionShort productVersion;

    public bool IsActive()
    {
        return this.active;
    }

    public void SetActive(bool value)
    {
        this.active = value;
    }

    private bool active;

    public DateTime? GetLastRenewal()
    {
        return this.lastRenewal;
    }

    public void SetLastRenewal(DateTime? value)
    {
        this.lastRenewal = value;
    }

    private DateTime? lastRenewal = null;

    public LicenseExtras GetBindings()
    {
        return this.bindings;
    }

    public void SetBindings(LicenseExtras value)
    {
        this.bindings = value;
    }

    private LicenseExtras bindings;
}

internal sealed class FileIO
{
    /// <summary>
    /// FileMode.Create truncates an existing file, and FileShare.None blocks other opens during the
    /// write. FileSecurity.alp runs after the stream is closed. Any exception from opening, writing
    /// or alp gives false, so false can also mean the bytes were written but alp failed.
    /// </summary>
    public static bool WriteBytesToFile(string fileName, byte[] data)
    {
        try
        {
            using (FileStream fileStream = File.Open(fileName, FileMode.Create, FileAccess.Write, FileShare.None))
            {
                fileStream.Write(data, 0, data.Length);
            }
            FileSecurity.alp(fileName);
        }
        catch (Exception)
        {
            return false;
        }
        return true;
    }

    /// <summary>
    /// A missing file returns false without trying to open it. FileShare.ReadWrite lets the read
    /// proceed while another handle has the file open for writing. The buffer is sized from the
    /// length at open time.
    /// </summary>
    public static bool ReadBytesFromFile(string fileName, out byte[] data)
    {
        data = null;
        if (!File.Exists(fileName))
        {
            return false;
        }
        try
        {
            using (FileStream fileStream = File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            {
                data = new byte[(int)fileStream.Length];
                fileStream.Read(data, 0, data.Length);
            }
        }
        catch (Exception)
        {
            return false;
        }
        return true;
    }
}

/// <summary>
/// Sends user-facing failure texts to one MessageLog, which is either supplied or built from a
/// message, close behaviour and display flag.
/// </summary>
internal sealed class LicenseService
{
    public LicenseService(MessageLog messageLog)
    {
        this.messageLog = messageLog;
    }

    public LicenseService(string message, PopupCloseBehavior closeBehavior, bool showMessages)
    {
        this.messageLog = new MessageLog(message, closeBehavior, showMessages);
    }

    /// <summary>
    /// The format check runs before any network call, so a malformed code returns WrongLicenseCode
    /// without contacting RegistrationClient. A null reply becomes CannotRegister. ComputersLimit
    /// and ComputersLimitUnbindAllowed are passed back without a logged message, so the caller
    /// handles them. registration stays set for every server reply, including non-Ok codes.
    /// </summary>
    public ClientRegistrationResponseCode RegisterLicense(ProjectOptionsManualProtection options, ProxySettings proxySettings, string licenseCode, out LocalRegistration registration)
    {
        registration = null;
        licenseCode = TextCleaner.wo.Replace(licenseCode, string.Empty);
        if (!LicenseService.IsValidLicenseCode(options.ProtectionScheme, licenseCode))
        {
            this.messageLog.aku(StringTable.ft(-1907976003));
            return ClientRegistrationResponseCode.WrongLicenseCode;
        }
        RegistrationClient registrationClient = new RegistrationClient(options, proxySettings);
        registration = registrationClient.sc(licenseCode);
        if (registration == null)
        {
            this.messageLog.aku(StringTable.ft(-1907975882));
            return ClientRegistrationResponseCode.CannotRegister;
        }
        if (registration.ClientResponseCode != ClientRegistrationResponseCode.Ok && registration.ClientResponseCode != ClientRegistrationResponseCode.ComputersLimit && registration.ClientResponseCode != ClientRegistrationResponseCode.ComputersLimitUnbindAllowed)
        {
            // The server's own message is preferred. When it is null or empty, the response code's
            // enum name is logged.
            this.messageLog.aku(string.IsNullOrEmpty(registration.Message) ? registration.ClientResponseCode.ToString() : registration.Message);
        }
        return registration.ClientResponseCode;
    }

    /// <summary>
    /// The renewal code is checked before the license code, so when both are malformed the result
    /// is WrongRenewalCode. Only an Ok reply changes anything: the caller's registration object is
    /// updated in place, then stored with a key built by KeyProvider.ako from
    /// options.AesEncryptionKey.
    /// </summary>
    public ClientRenewalResponseCode RenewLicense(ProjectOptionsManualProtection options, ProxySettings proxySettings, string licenseCode, string renewalCode, LocalRegistration registration)
    {
        licenseCode = TextCleaner.wo.Replace(licenseCode, string.Empty);
        renewalCode = TextCleaner.wo.Replace(renewalCode, string.Empty);
        if (!LicenseService.IsValidRenewalCode(options.ProtectionScheme, renewalCode))
        {
            this.messageLog.aku(StringTable.ft(-1907976038));
            return ClientRenewalResponseCode.WrongRenewalCode;
        }
        if (!LicenseService.IsValidLicenseCode(options.ProtectionScheme, licenseCode))
        {
            this.messageLog.aku(StringTable.ft(-1907976003));
            return ClientRenewalResponseCode.WrongLicenseCode;
        }
        RenewalClient renewalClient = new RenewalClient(options, proxySettings);
        WeldaLio.Bo.Core.Local.LocalRenewal localRenewal = renewalClient.agn(renewalCode, licenseCode);
        if (localRenewal == null)
        {
            this.messageLog.aku(StringTable.ft(-1907975996));
            return ClientRenewalResponseCode.CannotRenew;
        }
        if (localRenewal.ClientResponseCode != ClientRenewalResponseCode.Ok)
        {
            this.messageLog.aku(string.IsNullOrEmpty(localRenewal.Message) ? localRenewal.ClientResponseCode.ToString() : localRenewal.Message);
            return localRenewal.ClientResponseCode;
        }
        registration.LicenseInfo = localRenewal.LicenseInfo;
        registration.RenewalPublicIds = LicenseService.MergeRenewalId(registration.RenewalPublicIds, localRenewal.PublicId);
        LicenseStorage storage = new LicenseStorage(options.PlatformType, options.Version);
        SymmetricKey key = KeyProvider.ako(options.AesEncryptionKey);
        storage.ahx(key, registration);
        return ClientRenewalResponseCode.Ok;
    }

    /// <summary>
    /// Returns the ids sorted, with newId added only if absent. The list is sorted first because
    /// BinarySearch needs sorted input. Example: ids {B, A} and newId A give {A, B}; newId C gives
    /// {A, B, C}. A null ids array gives {newId}. Duplicates already in ids are kept.
    /// </summary>
    private static Guid[] MergeRenewalId(Guid[] ids, Guid newId)
    {
        if (ids == null)
        {
            ids = new Guid[0];
        }
        List<Guid> list = new List<Guid>(ids);
        list.Sort();
        if (list.BinarySearch(newId) < 0)
        {
            list.Add(newId);
            list.Sort();
        }
        return list.ToArray();
    }

    /// <summary>
    /// Online and SemiOnline schemes use OrderCodeValidation.VerifyCode. Every other scheme uses
    /// CodeValidator.adh.
    /// </summary>
    private static bool IsValidLicenseCode(ProtectionScheme scheme, string code)
    {
        return (scheme == ProtectionScheme.Online || scheme == ProtectionScheme.SemiOnline) ? OrderCodeValidation.VerifyCode(code) : CodeValidator.adh(code);
    }

    /// <summary>
    /// For online schemes, renewal codes pass the same check as license codes. Other schemes use
    /// CodeValidator.adi.
    /// </summary>
    private static bool IsValidRenewalCode(ProtectionScheme scheme, string code)
    {
        return (scheme == ProtectionScheme.Online || scheme == ProtectionScheme.SemiOnline) ? OrderCodeValidation.VerifyCode(code) : CodeValidator.adi(code);
    }

    private readonly MessageLog messageLog;
}

internal sealed class ProcessLauncher
{
    /// <summary>
    /// UseShellExecute set to true makes the shell open the target with whatever handles it, not
    /// only executables. Any start failure is shown in a message box with the exception text, and
    /// false is returned.
    /// </summary>
    public static bool OpenFile(string fileName)
    {
        try
        {
            ProcessStartInfo processStartInfo = new ProcessStartInfo();
            processStartInfo.FileName = fileName;
            processStartInfo.UseShellExecute = true;
            processStartInfo.RedirectStandardOutput = false;
            processStartInfo.RedirectStandardInput = false;
            Process process = new Process();
            process.StartInfo = processStartInfo;
            process.Start();
            return true;
        }
        catch (Exception ex)
        {
            MessageBox.Show(ex.Message);
        }
        return false;
    }

    public sealed class RegistryLauncher
    {
        /// <summary>
        /// An empty or null argument string returns false before the registry is read.
        /// </summary>
        public static bool OpenWithRegisteredApp(string arguments)
        {
            if (string.IsNullOrEmpty(arguments))
            {
                return false;
            }
            // Reads the unnamed default value of a key under HKEY_CLASSES_ROOT. If the value is
            // absent, the fallback string is returned. If the key itself is missing, null comes
            // back, which the next check turns into false.
            string text = (string)Registry.GetValue(Registry.ClassesRoot + StringTable.ft(-1907978060), string.Empty, StringTable.ft(-1907978027));
            if (string.IsNullOrEmpty(text))
            {
                return false;
            }
            // Trim removes quote characters only at the two ends. The text is lowercased, though
            // the search below ignores case anyway.
            text = text.Trim('"');
            text = text.ToLower();
            int num = text.IndexOf(StringTable.ft(-1907978005), StringComparison.InvariantCultureIgnoreCase);
            if (num < 0)
            {
                return false;
            }
            // Keeps everything before the match plus four characters from its start. Example: a
            // match at index 20 keeps characters 0 to 23, a 24-character string used as the
            // program to start.
            text = text.Substring(0, num + 4);
            try
            {
                ProcessStartInfo processStartInfo = new ProcessStartInfo();
                processStartInfo.FileName = text;
                processStartInfo.Arguments = arguments;
                processStartInfo.UseShellExecute = true;
                processStartInfo.RedirectStandardOutput = false;
                processStartInfo.RedirectStandardInput = false;
                Process process = new Process();
                process.StartInfo = processStartInfo;
                process.Start();
                return true;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
            return false;
        }
    }
}
