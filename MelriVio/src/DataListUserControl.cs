/*
 * A WinForms base control for data lists that runs cache loading on a BackgroundWorker and
 * re-raises the worker's DoWork, ProgressChanged and RunWorkerCompleted as its own events, so
 * handlers supply the loading itself. LoadCache stops any running load, waits for it, then
 * restarts the worker. Each run that ends without an error or a pending cancel starts another run.
 * Save validates, raises SaveChanges, then submits the DataContext. Most editing and selection
 * methods are empty virtual hooks, and some only raise CacheCountChanged.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Diagnostics.CodeAnalysis;

namespace MelriVio {
  public partial class DataListUserControl : DataUserControl {
    #region Events
    public event EventHandler<DoWorkEventArgs> DoWork;
    public event EventHandler<ProgressChangedEventArgs> ProgressChanged;
    public event EventHandler<RunWorkerCompletedEventArgs> RunWorkerCompleted;
    public event EventHandler SaveChanges;
    public event EventHandler CacheCountChanged;
    #endregion

    #region Fields
    public DataListUserControl() {
      InitializeComponent();
    }
    
    internal bool cancelPending;
    public ActiveFilter activeFilter = ActiveFilter.Active;
    internal SortOrder sortOrder = SortOrder.Ascending;
    internal string filterLetter = string.Empty;
    internal int sortColumnIndex;
    #endregion

    [Browsable(false)]
    [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
    public int TotalRows { get; set; }
    public string FindString { get; set; }

    public ActiveFilter ActiveFilter {
      get { return activeFilter; }
      set { activeFilter = value; }
    }

    #region Methods
    public virtual void LoadCache() {
      if (LoadCacheBackgroundWorker.IsBusy) {
        // This only sets the flag and does not call CancelAsync, so the wait below lasts until the
        // current DoWork returns, unless a handler checks this flag.
        cancelPending = true;
      }
      // DoEvents keeps the message loop running so the completion callback can reach the UI thread
      // and clear IsBusy; without it this loop would never end when called on the UI thread.
      while (LoadCacheBackgroundWorker.IsBusy) {
        Application.DoEvents();
      }
      // The flag is cleared so the run started next will keep restarting itself on completion.
      cancelPending = false;

      OnCacheCountChanged();
      LoadCacheBackgroundWorker.RunWorkerAsync();
    }

    public virtual void RefreshCache(bool clear) {
      OnCacheCountChanged();
      LoadCache();
    }

    public virtual void Add() {
      OnCacheCountChanged();
    }

    public virtual void Edit() {
    }

    public virtual void Delete() {
      OnCacheCountChanged();
    }

    public virtual void ClearSelection() {
    }

    public virtual void SelectAll() {
    }

    public virtual void InvertSelection() {
    }

    public virtual void GoTo(int id) {
    }
    #endregion
    #region Event Handlers
    private void LoadCacheBackgroundWorker_DoWork(object sender, DoWorkEventArgs e) {
      OnDoWork(e);
    }

    private void LoadCacheBackgroundWorker_ProgressChanged(object sender, ProgressChangedEventArgs e) {
      OnProgressChanged(e);
    }

    private void LoadCacheBackgroundWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e) {
      OnRunWorkerCompleted(e);
    }

    protected virtual void OnDoWork(DoWorkEventArgs e) {
      if (DoWork != null) {
        DoWork(this, e);
      }
    }

    protected virtual void OnProgressChanged(ProgressChangedEventArgs e) {
      if (ProgressChanged != null) {
        ProgressChanged(this, e);
      }
    }

    protected virtual void OnRunWorkerCompleted(RunWorkerCompletedEventArgs e) {
      // Restarting here makes the load repeat until CancelLoadCache or LoadCache sets
      // cancelPending, or a run fails.
      if (!cancelPending && e.Error == null) {
        LoadCacheBackgroundWorker.RunWorkerAsync();
      }

      if (RunWorkerCompleted != null) {
        RunWorkerCompleted(this, e);
      }

      // Subscribers see the failed result first; the rethrow then skips CacheCountChanged.
      if (e.Error != null) {
        throw e.Error;
      }

      OnCacheCountChanged();
    }
    #endregion

    #region Editing
    /// <summary>
    /// Returns false only when validation fails; a change conflict still returns true once the
    /// conflict dialog closes.
    /// </summary>
    public virtual bool Save() {
      try {
        ValidateItem();
      }
      catch (ValidationException ex) {
        MessageBox.Show(
          ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        return false;
      }

      OnSaveChanges();
      try {
        // ContinueOnConflict tries every pending change and reports all conflicts together in the
        // exception.
        DataContext.SubmitChanges(System.Data.Linq.ConflictMode.ContinueOnConflict);
      }
      catch (System.Data.Linq.ChangeConflictException) {
        ConflictForm conflictForm = new ConflictForm();
        conflictForm.DataContext = DataContext;
        conflictForm.ShowConflicts();
        conflictForm.ShowDialog();
      }
      return true;
    }

    protected virtual void OnSaveChanges() {
      if (SaveChanges != null) {
        SaveChanges(this, new EventArgs());
      }
    }

    protected virtual void ValidateItem() {
    }
    #endregion

    #region Operations
    /// <summary>
    /// CancelAsync signals DoWork through CancellationPending, and cancelPending stops
    /// OnRunWorkerCompleted from starting another run.
    /// </summary>
    public void CancelLoadCache() {
      LoadCacheBackgroundWorker.CancelAsync();
      cancelPending = true;
    }

    public Boolean IsBusy { get { return LoadCacheBackgroundWorker.IsBusy; } }

    protected virtual void OnCacheCountChanged() {
      if (CacheCountChanged != null) {
        CacheCountChanged(this, new EventArgs());
      }
    }
    #endregion
  }
}
