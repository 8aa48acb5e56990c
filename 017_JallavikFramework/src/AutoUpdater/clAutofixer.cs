using System;
using System.IO;
using System.Data;
using System.Linq;
using System.Data.Common;
using System.ComponentModel;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Reflection;
using Jallavik.Framework.AutoUpdater.Core;
using Jallavik.Framework.App;
using Jallavik.Framework.Data;
using System.Collections.Generic;
using Jallavik.Framework.Core.Log;

namespace Jallavik.Framework.AutoUpdater
{
    // lib Autofixer -> classe clAutofixer
    // Classe per effettuare la verifica di versione dei database e procedere
    // all'allineamento degli stessi attraverso degli script di patch.
    
    public class clAutofixer
    {
        #region Events

        protected readonly EventHandlerList Events;

        // Eventi di modifica proprietà
        public event EventHandler<EventArgs> eProgressChanged
        {
            add
            {
                EventHandler<EventArgs> handler = (EventHandler<EventArgs>)Events["eProgressChanged"];
                if (handler == null)
                    Events.AddHandler("eProgressChanged", value);
                else
                    Events["eProgressChanged"] = Delegate.Combine(handler, value);
            }
            remove
            {
                EventHandler<EventArgs> handler = (EventHandler<EventArgs>)Events["eProgressChanged"];
                // With no handler stored, RemoveHandler has nothing to remove; otherwise
                // Delegate.Remove can return null, which clears the key.
                if (handler == null)
                    Events.RemoveHandler("eProgressChanged", value);
                else
                    Events["eProgressChanged"] = Delegate.Remove(handler, value);
            }
        }

        protected internal void OnProgressChanged()
        {
            EventHandler<EventArgs> handler = (EventHandler<EventArgs>)Events["eProgressChanged"];
            if (handler != null)
                handler(this, EventArgs.Empty);
        }

        #endregion

        #region Properties
        
        // Proprietà privati
        private bool boFixed;
        private string sLastCheckCompatibility;
        private string sConnectionString;
        private bool boNeedRestart;
        private byte iProgress;
        private int iItemCount;
        private int iItemCurrent;
        private string sProdotto;
        private SortedList<AutoFixAttribute, Type> losPatchTypes;
        
        /// <summary>
        /// Restituisce vero se l'autofix è completato
        /// </summary>
        public bool Fixed 
        {
            get { return boFixed; }
            protected set
            {
                // Both Fixed and NeedRestart can only go from false to true; assigning false does
                // nothing, and this instance has no way to reset them.
                if (value)
                    boFixed = value;
            }
        }

        /// <summary>
        /// Restituisce il più alto numero di compatibilità richiesto dalle patch definite
        /// </summary>
        public string CheckCompatibility()
        {
            // The directory is scanned only when nothing is loaded and no version is known yet;
            // otherwise the value from an earlier scan is returned, and this can be null if no
            // patch declares a version.
            if (this.losPatchTypes.Values.Count == 0 && String.IsNullOrEmpty(sLastCheckCompatibility))
                AddPatchTypes(My.MyProject.Application.Info.DirectoryPath);
            return this.sLastCheckCompatibility;
        }
        
        /// <summary>
        /// Reperisce e imposta la stringa di connessione al database
        /// </summary>
        public string ConnectionString
        {
            get { return this.sConnectionString; }
            set { this.sConnectionString = value; }
        }
        
        /// <summary>
        /// Restituisce vero se l'autofix necessita del riavvio del programma
        /// </summary>
        public bool NeedRestart
        {
            get { return boNeedRestart; }
            protected set
            {
                if (value)
                    boNeedRestart = value;
            }
        }
        
        /// <summary>
        /// Restituisce il valore % d'avanzamento lavoro
        /// </summary>
        public virtual byte Progress
        {
            get { return iProgress; }
            set 
            {
                // For a byte the value >= 0 test is always true, so only the upper limit of 100
                // applies; values above 100 and unchanged values raise no event.
                if (this.iProgress != value && (value >= 0 & value <= 100))
                {
                    this.iProgress = value;
                    OnProgressChanged();
                }
            }
        }
        
        /// <summary>
        /// Restituisce il numero totale di items da completare
        /// </summary>
        public virtual int ItemCount
        {
            get { return this.iItemCount; }
            set 
            {
                this.iItemCount = value;
                // A null sender makes patch_ProgressChanged reset Progress to 0 and raise the
                // event, so changing the counters always notifies listeners.
                this.patch_ProgressChanged(null, null);
            }
        }
        
        /// <summary>
        /// Restituisce il numero dell'item in completazione
        /// </summary>
        public virtual int ItemCurrent
        {
            get { return this.iItemCurrent; }
            set
            {
                this.iItemCurrent = value;
                this.patch_ProgressChanged(null, null);
            }
        }
        
        /// <summary>
        /// Imposta il nome del prodotto da cercare
        /// </summary>
        public string Prodotto
        {
            get { return this.sProdotto; }
            set { this.sProdotto = value; }
        }
        #endregion


        public clAutofixer()
        {
            Events = new EventHandlerList();
            boFixed = false;
            sConnectionString = string.Empty;
            boNeedRestart = false;
            iProgress = 0;
            iItemCount = 0;
            iItemCurrent = 0;
            sProdotto = string.Empty;
            losPatchTypes = new SortedList<AutoFixAttribute, Type>();
        }

        /// <summary>
        /// Effettua il controllo di revisione per determinare la presenza di autofix installabili
        /// </summary>
        /// <param name="sProdotto">Prodotto da controllare</param>
        /// <remarks>Questo metodo utilizza il nome prodotto specificato, per verificare che il database sia stato aggiornato
        /// alla patch più recente specificata nel framework</remarks>
        public int RevisionCheck(string sProdotto)
        {
            this.Prodotto = sProdotto;
            return RevisionCheck();
        }

        /// <summary>
        /// Effettua il controllo di revisione per determinare la presenza di autofix installabili
        /// </summary>
        /// <remarks>Prima di utilizzare questo metodo, controllare che la proprietà Prodotto sia impostata</remarks>
        public int RevisionCheck()
        {
            int iResult = 0;

            try
            {
                DataToolsFactory DTF = DataToolsFactory.get_Current(BaseApp.Current.ConnectionMan.DatabaseType);
                using (DbConnection objConn = DTF.Activate<DbConnection>(ConnectionString))
                {
                    objConn.Open();

                    // Single quotes in the product name are doubled so the name stays inside the
                    // SQL string literal.
                    string sQuery = " SELECT COUNT(ID) FROM fraVersione WHERE Prodotto = '" + (Prodotto ?? string.Empty).Replace("'", "''") + "' ";
                    using (DbCommand objCmd = DTF.Activate<DbCommand>(sQuery, objConn))
                        iResult = Conversions.ToInteger(objCmd.ExecuteScalar());

                    if (objConn.State == ConnectionState.Open)
                        objConn.Close();
                }
            }
            catch (Exception ex)
            {
                // A connection or query error is logged and reads as zero rows, the same as a
                // product with no version records.
                iResult = 0;
                BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex);
            }
            return iResult;
        }

        /// <summary>
        /// Effettua le patch necessarie usando le proprietà precedentemente impostate.
        /// </summary>
        public virtual bool RunFix()
        {
            bool boOutput = true;

            try
            {
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("Lettura delle librerie di patch..."));

                // The assemblies are scanned only when the list is empty, so a second call reuses
                // the same patch set.
                if (this.losPatchTypes.Values.Count == 0)
                    AddPatchTypes(My.MyProject.Application.Info.DirectoryPath);
                
                this.ItemCount = losPatchTypes.Count;
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("Trovate {0} patch!"), this.ItemCount.ToString());
                BaseApp.Current.GlobalLogger.AppendLine("Autofix");

                if (this.ItemCount > 0)
                {
                    this.ItemCurrent = 0;
                    // Keys come out in SortedList order, so patches run in the order
                    // AutoFixAttribute defines when compared, not in load order; an attribute
                    // equal to one already added is dropped by AddPatchType.
                    foreach (AutoFixAttribute autofix in this.losPatchTypes.Keys)
                    {
                        int patchID = autofix.ID;
                        string patchDescription = autofix.Description;

                        // Initialize
                        absPatchSQL objPatch = (absPatchSQL)Activator.CreateInstance(this.losPatchTypes[autofix], true);
                        objPatch.ConnectionString = ConnectionString;
                        // A patch that reports itself as already recorded is skipped but still
                        // counts toward ItemCurrent, so progress reaches ItemCount either way.
                        if (!objPatch.RevisionCheck())
                        {
                            // The setter ignores false, so one patch that needs a restart keeps
                            // NeedRestart true for the rest of the run.
                            NeedRestart = autofix.Restart;

                            // Comunico
                            string sPatchInfoMsg = String.Format(BaseApp.GetString("Avvio installazione patch {0} - '{1}'..."), patchID, patchDescription);
                            BaseApp.Current.GlobalLogger.AppendLine("Autofix");
                            BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, Strings.StrDup(sPatchInfoMsg.Length, "-"));
                            BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, sPatchInfoMsg);
                            BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, Strings.StrDup(sPatchInfoMsg.Length, "-"));
                            if (autofix.Restart)
                                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("(Sarà richiesto di riavviare il programma per completare la modifica)"));

                            objPatch.eProgressChanged += this.patch_ProgressChanged;
                            // The record is written only after the script succeeds; if RunFix
                            // fails, RevisionApply is never called and the patch is tried again on
                            // the next run.
                            if (objPatch.RunFix())
                            {
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} installata, aggiornamento tabella patch..."), patchID.ToString());
                                if (objPatch.RevisionApply())
                                {
                                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} installata con successo!"), patchID.ToString());
                                    if (!objPatch.IsCompatible)
                                    {
                                        // The minimum version is built from indexes 1 to 3 of the
                                        // patch, e.g. values 2, 5 and 0 give "2.5.0".
                                        string sMinVersion = string.Format("{0}.{1}.{2}", objPatch[1], objPatch[2], objPatch[3]);
                                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, BaseApp.GetString("Questa patch richiede la versione {0} o superiore"), sMinVersion);
                                    }
                                }
                                else
                                {
                                    BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, BaseApp.GetString("Errore: impossibile aggiornare la tabella delle patch"));
                                    boOutput = false;
                                }
                            }
                            else
                            {
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, BaseApp.GetString("Errore: impossibile installare la patch {0}"), patchID.ToString());
                                boOutput = false;
                            }
                            // The handler is detached after each patch, whatever the result; an
                            // exception thrown inside the patch skips this line and goes to the
                            // outer catch, which ends the whole loop.
                            objPatch.eProgressChanged -= this.patch_ProgressChanged;
                            BaseApp.Current.GlobalLogger.AppendLine("Autofix");
                        }
                        else
                        {
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("Patch {0} - '{1}' risulta essere già installata sul database"), patchID.ToString(), patchDescription); 
                        }
                        
                        // The increment goes through the ItemCurrent setter, which resets Progress
                        // to 0 and raises eProgressChanged once per patch.
                        ItemCurrent++;
                    }
                }
                else
                {
                    BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, BaseApp.GetString("Non sono state trovate patch installabili."));
                    // Finding no patches counts as failure, even though nothing went wrong.
                    boOutput = false;
                }
            }
            catch (Exception ex)
            {
                boOutput = false;
                BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex);
            }
            finally
            {
                // Fixed becomes true even when the run fails or throws; it means the run has
                // finished, not that every patch is in place.
                Fixed = true;
            }
            
            return boOutput;
        }

        /// <summary>
        /// Aggiunge a AutoFixType le librerie ad auto-patch presenti nel percorso specificato
        /// </summary>
        protected virtual bool AddPatchTypes(string sPercorso)
        {
            bool boOutput = false;

            // Only files whose names match the pattern Jallavik*update*.dll in that folder are
            // scanned; errors from each file are logged and the scan moves on.
            string[] asLibs = Directory.GetFiles(sPercorso, "Jallavik*update*.dll");
            for (int i = 0; i < asLibs.Length; i++)
            {
                string sLibName = asLibs[i];
                AddPatchTypes(sLibName, false);
            }

            return boOutput;
        }

        /// <summary>
        /// Aggiunge a AutoFixType le librerie di auto-patch presenti nel file specificato
        /// </summary>
        /// <param name="sASMFile">Percorso assembly da esaminare</param>
        /// <param name="boThrow">Se vero, viene risollevata l'eccezione</param>
        protected virtual bool AddPatchTypes(string sASMFile, bool boThrow)
        {
            // Intercetta un errore di runtime
            bool SetProjectError(Exception exception)
            {
                ProjectData.SetProjectError(exception);
                return true;
            }

            bool boOutput = false;

            try
            {
                // LoadFile loads the file by its path, and a loaded assembly cannot be unloaded
                // from the domain.
                Assembly objASM = Assembly.LoadFile(sASMFile);
                AddPatchType(objASM);
                boOutput = true;
            }
            catch (Exception ex) when (SetProjectError(ex) && !boThrow)
            {
                boOutput = false;
                BaseApp.Current.GlobalLogger.Append(ex);
                ProjectData.ClearProjectError();
            }

            return boOutput;
        }

        /// <summary>
        /// Aggiunge a AutoFixType le librerie ad auto-patch presenti nell'Assembly speicificata
        /// </summary>
        /// <param name="ASM">Assembly da esaminare</param>
        protected virtual bool AddPatchType(Assembly ASM)
        {
            bool boOutput = false;
            
            Type[] aoType = ASM.GetTypes();
            for (int i = 0; i < aoType.Length; i++)
            {
                Type objType = aoType[i];
                AutoFixAttribute Attributo = (AutoFixAttribute)Attribute.GetCustomAttribute(objType, typeof(AutoFixAttribute), false);
                // Only types carrying AutoFixAttribute that also derive from absPatchSQL count;
                // RunFix casts every registered type to absPatchSQL, so a type failing this test
                // must never be added.
                if (Attributo != null && typeof(absPatchSQL).IsAssignableFrom(objType))
                {
                    // CompareString with false is a case-sensitive comparison, so "Shop" and
                    // "shop" are different products; Prodotto must be set before scanning or no
                    // patch is added.
                    if (Operators.CompareString(Attributo.Prodotto, this.Prodotto, false) == 0)
                    {
                        // Aggiunge l'aggiornamento solo se non già presente
                        if (!losPatchTypes.ContainsKey(Attributo))
                            losPatchTypes.Add(Attributo, objType);
                    }

                    // The compatibility value is taken only from patch types of this product, and
                    // the highest version found is kept.
                    if (Operators.CompareString(Attributo.Prodotto, this.Prodotto, false) == 0 && !String.IsNullOrEmpty(Attributo.MinimalCompatibleVersion) && IsHigherVersion(Attributo.MinimalCompatibleVersion, this.sLastCheckCompatibility))
                        this.sLastCheckCompatibility = Attributo.MinimalCompatibleVersion;
                }
            }

            // This method always returns false, and so does the directory overload; callers cannot
            // tell from the result whether anything was added.
            return boOutput;
        }

        // Restituisce vero se sCandidate è una versione più alta di sCurrent
        private static bool IsHigherVersion(string sCandidate, string sCurrent)
        {
            if (String.IsNullOrEmpty(sCurrent))
                return true;
            Version vCandidate, vCurrent;
            if (Version.TryParse(sCandidate, out vCandidate) && Version.TryParse(sCurrent, out vCurrent))
                return vCandidate > vCurrent;
            return String.CompareOrdinal(sCandidate, sCurrent) > 0;
        }

        // Gestisce l'evento di modifica del progresso di una patch per riportarne le modifiche nella patch principale
        protected void patch_ProgressChanged(object sender, EventArgs e)
        {
            if (sender != null && sender is absPatchSQL)
            {
                absPatchSQL objPatch = (absPatchSQL)sender;
                this.Progress = objPatch.Progress;
            }
            else
                this.Progress = 0;

            // The event fires here even when the Progress setter already fired it, so a listener
            // may see two notifications for one change.
            OnProgressChanged();
        }
    }
}
