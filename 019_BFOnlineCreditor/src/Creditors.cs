/*
 * Keeps the session's creditor cache and answers creditor requests. The constructor hooks session
 * events for loading, refreshing, clearing, saving and building a DataSet, and the public methods
 * read or write through the cache. The list lives in _session.Creditors.CachedItems.
 * ItemsHasChanged says the grid DataSet must be rebuilt, ItemsHasLoaded says lookups may use the
 * cache, and LastFetchTime drives incremental refresh. Full loads go through LoadCreditors, which
 * pairs each load with a cancellation source. Lookups try the cache first and fall back to the
 * API, adding what they find. Writes and some queries call stored procedures through
 * _session.Invoices.
 */
using Syveza;
using Syveza.BFOnline.Library.DTO;
using Syveza.Entities;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;

namespace BFOnline.Creditor
{
    public class Creditors
    {
        private Session _session;
        /// <summary>
        /// Copied from _cancellationTokenSource when a load starts. LoadCreditorsAsync and
        /// convertCreditorsToDataSet check this copy, not the source.
        /// </summary>
        private CancellationToken _cancellationToken;
        /// <summary>
        /// Non-null from the start of a load until LoadCreditorsAsync finishes successfully. A
        /// non-null value at the next call makes that call cancel it and start over.
        /// </summary>
        private CancellationTokenSource _cancellationTokenSource;

        /// <summary>
        /// Each instance adds its own handlers to the session events, so every constructed instance
        /// reacts to every raised event.
        /// </summary>
        public Creditors(Session ses)
        {
            _session = ses;

            ses.Creditors.ClearCacheEvent += new Syveza.Creditors.ClearCacheEventEventHandler(ClearCache);
            ses.Creditors.LoadDataEvent += new Syveza.Creditors.LoadDataEventEventHandler(Creditors_LoadDataEvent);
            ses.Creditors.LoadDataSet += new Syveza.Creditors.LoadDataSetEventHandler(Creditors_LoadDataSet);
            ses.Creditors.onSaveCreditor += new Syveza.Creditors.onSaveCreditorEventHandler(Creditors_onSaveCreditor);
            ses.Creditors.RefreshUpdatedCreditorsEvent += new Syveza.Creditors.RefreshUpdatedCreditorsEventEventHandler(Creditors_RefreshUpdatedCreditorsEvent);
        }


        /// <summary>
        /// Incremental refresh: it does nothing until a full load has filled the cache. Creditors
        /// changed since LastFetchTime replace cached entries with the same id, and new ones are
        /// appended. Suppose the cache holds A(id1) and B(id2) and the API returns B'(id2) and
        /// C(id3). B is removed, then B' and C are added, giving A, B', C. LastFetchTime moves
        /// forward only when something came back. The cached DataSet is not marked as changed here.
        /// </summary>
        private void Creditors_RefreshUpdatedCreditorsEvent()
        {
            if (_session.Creditors.CachedItems == null) return;
            var updatedCreditors = _session.ApiClient.GetCreditors(_session.Creditors.LastFetchTime);
            if (updatedCreditors.Any())
            {

                _session.Creditors.LastFetchTime = DateTime.Now;
                foreach (var creditor in updatedCreditors)
                {
                    var existingCreditor = _session.Creditors.CachedItems.Where(x => x.id == creditor.id).FirstOrDefault();
                    if (existingCreditor != null)
                    {
                        _session.Creditors.CachedItems.Remove(existingCreditor);
                    }

                    _session.Creditors.CachedItems.Add(creditor);
                }
            }
        }

        private void Creditors_onSaveCreditor(CreditorInfo Creditor)
        {
            Save(Creditor);
        }

        /// <summary>
        /// The returned task is discarded, so the handler does not wait for the DataSet.
        /// </summary>
        private void Creditors_LoadDataSet()
        {
            ItemsAsDataset();
        }

        private void Creditors_LoadDataEvent()
        {
            LoadCreditors();
        }

        /// <summary>
        /// Acts only when a list is cached. Setting ItemsHasChanged forces the next DataSet build
        /// to reload. Clearing ItemsHasLoaded sends lookups to the API until a load sets it again.
        /// </summary>
        public void ClearCache()
        {
 
            if (_session.Creditors.CachedItems != null)
            {
                _session.Creditors.CachedItems.Clear();
                _session.Creditors.CachedItems = null;
                _session.Creditors.ItemsHasChanged = true;
                _session.Creditors.ItemsHasLoaded = false;
            }
        }

        /// <summary>
        /// Takes a new cancellation source when none is set. Otherwise it cancels the current one,
        /// clears it and calls itself, which then takes the fresh source.
        /// </summary>
        public async Task<DataSet> ItemsAsDataset()
        {
            if (_cancellationTokenSource == null)
            {
                _cancellationTokenSource = new CancellationTokenSource();
                _cancellationToken = _cancellationTokenSource.Token;

                return await convertCreditorsToDataSet();
            }
            else
            {
                _cancellationTokenSource.Cancel();
                _cancellationTokenSource = null;

                return await ItemsAsDataset();
            }
        }

        /// <summary>
        /// Builds one table whose columns are the public CreditorInfo properties plus Risk and the
        /// two split columns, with one row per cached creditor. When ItemsHasChanged is false, it
        /// returns the previous DataSet without reloading. LoadCreditors runs while the source set
        /// by ItemsAsDataset is still present, so LoadCreditors cancels that source and starts its
        /// own. The load then checks only the newer token.
        /// </summary>
        public async Task<DataSet> convertCreditorsToDataSet()
        {
            if (!_session.Creditors.ItemsHasChanged) return _session.Creditors.CachedDataSet;

            _cancellationToken.ThrowIfCancellationRequested();

            _session.Creditors.CachedItems = await LoadCreditors();

            var ds = new DataSet();
            var table = ds.Tables.Add();

            // Static properties are included as well, and each becomes a column like the instance
            // ones.
            var props = typeof(CreditorInfo).GetProperties
                  (System.Reflection.BindingFlags.Public
                    | System.Reflection.BindingFlags.Static
                    | System.Reflection.BindingFlags.Instance).Where(p => p.Name != "Risk" && !p.Name.StartsWith("SplitInvoice_")).ToArray();

            try
            {
                foreach (var prop in props)
                {
                    // Nullable property types are unwrapped because DataColumn does not accept
                    // Nullable<T>. For example, a DateTime? property becomes a DateTime column,
                    // and a null value is stored as DBNull.
                    var ColType = Nullable.GetUnderlyingType(prop.PropertyType) ?? prop.PropertyType;
                    table.Columns.Add(prop.Name, ColType);
                }

                // Add new columns for Risk calc
                table.Columns.Add("Risk", typeof(System.Drawing.Bitmap));

                // These duplicate IsSplit and IntercompanyAccount under the column names the grid
                // expects; the properties of these three names are left out of the loop above.
                table.Columns.Add("SplitInvoice_Use", typeof(bool));
                table.Columns.Add("SplitInvoice_FinanceAccount", typeof(string));

               // The loop reads the list that LoadCreditors just assigned, so the rows match the
               // cache at that moment.
               foreach (CreditorInfo creditor in _session.Creditors.CachedItems)
                {
                    var Row = table.NewRow();
                    foreach (var prop in props)
                    {
                        Row[prop.Name] = prop.GetValue(creditor) ?? DBNull.Value;
                    }

                    // Risk calculation
                    Row["Risk"] = Properties.Resources.Risika_grey;
                    if (creditor.RisikaAssessment != null)
                    {
                        switch (creditor.RisikaAssessment.GetScore())
                        {
                            case "LOW":
                                Row["Risk"] = Properties.Resources.Risika_green;
                                break;
                            case "MEDIUM":
                                Row["Risk"] = Properties.Resources.Risika_yellow;
                                break;
                            case "HIGH":
                                Row["Risk"] = Properties.Resources.Risika_red;
                                break;
                        }
                    }

                    Row["SplitInvoice_Use"] = creditor.IsSplit;
                    Row["SplitInvoice_FinanceAccount"] = creditor.IntercompanyAccount;

                    table.Rows.Add(Row);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            
            // Clearing the flag lets later calls return this DataSet until a load, save, delete or
            // cache clear sets it again.
            _session.Creditors.ItemsHasChanged = false;
            _session.Creditors.CachedDataSet = ds;

            return ds;
        }

        /// <summary>
        /// Deletes through the p_Creditors_delete stored procedure. It then drops the object from
        /// the cache using the list's equality for CreditorInfo, so CachedItems must not be null.
        /// Finally it flags the DataSet for rebuilding.
        /// </summary>
        public void Delete(CreditorInfo creditor)
        {
            try
            {
                var invp = new SqlParameter[1];
                invp[0] = new SqlParameter();
                invp[0].DbType = DbType.Guid;
                invp[0].ParameterName = "@id";
                invp[0].Value = creditor.id;
                _session.Invoices.ExecuteSp("p_Creditors_delete", invp);

                if (_session.Creditors.CachedItems.Contains(creditor)) _session.Creditors.CachedItems.Remove(creditor);
                _session.Creditors.ItemsHasChanged = true;
            }
            catch (System.Exception) { throw; }
        }

        /// <summary>
        /// Reloads through LoadCreditors and blocks on the result. It returns only the creditors
        /// whose IsSplit is true, and an empty list when none are. Failures are rethrown as a plain
        /// Exception that carries only the message.
        /// </summary>
        public List<CreditorInfo> splitCreditors()
        {
            try
            {
                List<CreditorInfo> splits = new List<CreditorInfo>();
                _session.Creditors.CachedItems = LoadCreditors().Result;
                foreach (CreditorInfo item in _session.Creditors.CachedItems)
                    if (item.IsSplit)
                        splits.Add(item);

                return splits;
            }
            catch(Exception exc)
            {
                throw new Exception(exc.Message);
            }
        }

        /// <summary>
        /// Blocks on LoadCreditors and returns the same list object that is now cached.
        /// </summary>
        public List<CreditorInfo> getCreditors()
        {
            try
            {
                _session.Creditors.CachedItems = LoadCreditors().Result;
                return _session.Creditors.CachedItems;
            }
            catch (Exception exc)
            {
                throw new Exception(exc.Message);
            }
            
        }

        /// <summary>
        /// Same source handshake as ItemsAsDataset: the first caller starts a source, and a call
        /// that finds one already set cancels it and retries with a fresh one.
        /// </summary>
        public async Task<List<CreditorInfo>> LoadCreditors()
        {
            if (_cancellationTokenSource == null)
            {

                _cancellationTokenSource = new CancellationTokenSource();
                _cancellationToken = _cancellationTokenSource.Token;
                return await LoadCreditorsAsync();
            }
            else
            {
                _cancellationTokenSource.Cancel();
                _cancellationTokenSource = null;
                return await LoadCreditors(); ;
            }
        }
        /// <summary>
        /// Calls the API only when the cache is null or empty. Otherwise it returns the existing
        /// list. Either way it clears the source and sets both flags, so the next DataSet request
        /// rebuilds the table. If the API returns an empty list, the next call fetches again.
        /// </summary>
        public async Task<List<CreditorInfo>> LoadCreditorsAsync()
        {
            
            try
            {

                // A cancelled token throws here. The catch below turns that into a report and a
                // return of the current cache.
                if (_cancellationToken.IsCancellationRequested)
                {
                    _cancellationToken.ThrowIfCancellationRequested();
                    _session.Logging.Debug("LoadCreditorsAsync() was cancelled", "Creditors.cs", "LoadCreditorsAsync",DateTime.Now);
                }

              
                if (_session.Creditors.CachedItems == null || _session.Creditors.CachedItems.Count() == 0)
                {
                    _session.Creditors.CachedItems = new List<CreditorInfo>();
                    _session.Creditors.CachedItems = _session.ApiClient.GetCreditors(null);
                    _session.Creditors.LastFetchTime = DateTime.Now;
                    _session.Creditors.ItemsHasChanged = true;
                    _session.Creditors.ItemsHasLoaded = true;
                }

                _cancellationTokenSource = null;
                _session.Creditors.ItemsHasChanged = true;
                _session.Creditors.ItemsHasLoaded = true;
                return  _session.Creditors.CachedItems;
            }
            catch (Exception ex)
            {
                _session.Exceptions.Report("Creditors.LoadCreditors():" + ex.Message,ex);
                // On failure the caller gets the current cache, or an empty list when there is
                // none, and callers assign it straight into CachedItems.
                return _session.Creditors.CachedItems ?? new List<CreditorInfo>();
            }
        }

		/// <summary>
		/// Searches the cache only when ItemsHasLoaded is set. A miss, or a cached entry with an
		/// empty id, falls back to the API. An API result counts as found only when it has a
		/// non-empty id, and is added to the cache when a cache exists and does not already contain
		/// it. Otherwise the method returns null. Exceptions come back as a new Exception with the
		/// original message.
		/// </summary>
		public CreditorInfo Item(Guid id)
		{
			CreditorInfo it;
			try
			{
				it = null;
                try
                {
                    if (_session.Creditors.ItemsHasLoaded)
                    {
                        it = _session.Creditors.CachedItems.Where(x => x.id == id).FirstOrDefault();
                        if (it != null && it.id != Guid.Empty)
                            return it;
                    }

                    it = _session.ApiClient.GetCreditorById(id);
                    if (it != null && it.id != Guid.Empty)
                    {
                        if (_session.Creditors.CachedItems != null && !_session.Creditors.CachedItems.Contains(it)) _session.Creditors.CachedItems.Add(it);
                        return it;
                    }
                    else
                    {
                        return null;
                    }
                }
                catch (Exception exc)
                {
                    throw new Exception(exc.Message);
                }
			}
			catch (Exception exc)
			{
                throw new Exception(exc.Message);
			}
		}

        /// <summary>
        /// Same cache-then-API path as Item, matching CreditorNumber exactly and case-sensitively.
        /// </summary>
        public CreditorInfo GetByNumber(string number)
        {
            try
            {
                CreditorInfo it = null;
                if (_session.Creditors.ItemsHasLoaded)
                {
                    it = _session.Creditors.CachedItems.Where(x => x.CreditorNumber == number).FirstOrDefault();
                    if (it != null && it.id != Guid.Empty) return it;
                }

                it = _session.ApiClient.GetCreditorByNumber(number);
                if (it != null && it.id != Guid.Empty)
                {
                    if (_session.Creditors.CachedItems != null)
                        if (!_session.Creditors.CachedItems.Contains(it)) _session.Creditors.CachedItems.Add(it);

                    return it;
                }

                return null;
            }
            catch (Exception exc)
            {
                throw new Exception(exc.Message);
            }
        }

        /// <summary>
        /// Same cache-then-API path as Item, matching ImportKey exactly.
        /// </summary>
        public CreditorInfo GetByKey(string key)
        {
            try
            {
                CreditorInfo it = null;
                if (_session.Creditors.ItemsHasLoaded)
                {
                    it = _session.Creditors.CachedItems.Where(x => x.ImportKey == key).FirstOrDefault();
                    if (it != null && it.id != Guid.Empty) return it;
                }
                    
                //If not, call API
                if (it != null && it.id != Guid.Empty) return it;

                it = _session.ApiClient.GetCreditorByKey(key);
                if (it != null && it.id != Guid.Empty)
                {
                    if (_session.Creditors.CachedItems != null && !_session.Creditors.CachedItems.Contains(it)) _session.Creditors.CachedItems.Add(it);

                    return it;
                }

                return null;
            }
            catch (Exception exc)
            {
                throw new Exception(exc.Message);
            }
        }

        /// <summary>
        /// The cache match ignores case and surrounding spaces: " ABC " finds a cached "abc".
        /// Cached names that are null or blank compare as "". The API receives CreditorName
        /// untrimmed. A null CreditorName throws at Trim and comes back wrapped.
        /// </summary>
        public CreditorInfo GetByName(string CreditorName)
        {
            try
            {
                CreditorInfo it = null;

                //Search for local item
                if (_session.Creditors.ItemsHasLoaded)
                {
                    it = _session.Creditors.CachedItems.Where(x => (string.IsNullOrWhiteSpace(x.Name) ? "" : x.Name.Trim().ToLower()) == CreditorName.Trim().ToLower()).FirstOrDefault();
                    if (it != null && it.id != Guid.Empty)
                        return it;
                }


                 it = _session.ApiClient.GetCreditorByName(CreditorName);
                

                if (it != null && it.id != Guid.Empty)
                {
                    if (_session.Creditors.CachedItems != null && !_session.Creditors.CachedItems.Contains(it)) _session.Creditors.CachedItems.Add(it);
                    return it;
                }

                return null;
            }
            catch (Exception exc)
            {
                throw new Exception(exc.Message);
            }
        }

        /// <summary>
        /// Resolves the email to an id with p_Creditor_GetByInvoiceEmail and uses the first row
        /// only. It then loads the creditor through Item. A missing DataSet, table or row returns
        /// null, as does any exception, including an id that does not parse as a Guid.
        /// </summary>
        public CreditorInfo GetByInvoiceEmail(string email)
        {
            try
            {
                var param = new SqlParameter[1];
                param[0] = new SqlParameter();
                param[0].DbType = DbType.String;
                param[0].ParameterName = "@Email";
                param[0].Value = email;
                var Ds = _session.Invoices.ExecuteSp("p_Creditor_GetByInvoiceEmail", param);

                if (Ds == null) return null;
                if (Ds.Tables.Count == 0) return null;
                if (Ds.Tables[0].Rows.Count == 0) return null;

                var Id = new Guid(Ds.Tables[0].Rows[0]["id"].ToString());
                return(Item(Id));
            }
            catch (Exception)
            { 
                return null;
            }
        }

        /// <summary>
        /// Same as getCreditors, except that exceptions propagate unchanged.
        /// </summary>
        public List<CreditorInfo> Items()
        {
            try
            {
                _session.Creditors.CachedItems = LoadCreditors().Result;
                return _session.Creditors.CachedItems;
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// CachedItems must not be null, because the item is added to it without a check. The item
        /// joins the cache before the stored procedure runs, so it stays cached even if
        /// p_Creditors_update6 throws. Each parameter name must match the procedure's.
        /// </summary>
        public void Save(CreditorInfo Item)
        {
            // A new creditor gets its id here, before it is cached and passed as @Id, so the cache
            // and the database share the same key.
            if (Item.id.Equals(Guid.Empty)) Item.id = Guid.NewGuid();

            if (!_session.Creditors.CachedItems.Contains(Item)) _session.Creditors.CachedItems.Add(Item);

            var parm = new List<QueryParameter>();
            parm.Add(new QueryParameter("@Id", DbType.Guid, Item.id));
            parm.Add(new QueryParameter("@CreditorNumber", DbType.String, Item.CreditorNumber));
            parm.Add(new QueryParameter("@cvr", DbType.String, Item.CVR));
            parm.Add(new QueryParameter("@name", DbType.String, Item.Name));
            parm.Add(new QueryParameter("@Address1", DbType.String, Item.Address1));
            parm.Add(new QueryParameter("@Address2", DbType.String, Item.Address2));
            parm.Add(new QueryParameter("@ZipCode", DbType.String, Item.ZipCode));
            parm.Add(new QueryParameter("@City", DbType.String, Item.City));
            parm.Add(new QueryParameter("@Phonenumber", DbType.String, Item.PhoneNumber));
            parm.Add(new QueryParameter("@Contactname", DbType.String, Item.ContactName));
            parm.Add(new QueryParameter("@ContactEmail", DbType.String, Item.ContactEmail));
            parm.Add(new QueryParameter("@ContactPhone", DbType.String, Item.ContactPhone));
            parm.Add(new QueryParameter("@Website", DbType.String, Item.WebSite));
            parm.Add(new QueryParameter("@PaymentDays", DbType.Int32, Item.PaymentDays));
            parm.Add(new QueryParameter("@Note", DbType.String, Item.Note));
            parm.Add(new QueryParameter("@ImportKey", DbType.String, Item.ImportKey));
            parm.Add(new QueryParameter("@CurrencyCode", DbType.String, Item.CurrencyCode));
            parm.Add(new QueryParameter("@DefaultUser", DbType.String, Item.DefaultUserName));
            parm.Add(new QueryParameter("@Flowprofileid", DbType.Guid, Item.FlowProfileId));
            parm.Add(new QueryParameter("@InvoiceEmail", DbType.String, Item.InvoiceEmail));
            parm.Add(new QueryParameter("@DefaultAccount", DbType.String, Item.DefaultAccount));
            parm.Add(new QueryParameter("@ocrstring", DbType.String, Item.OCRString));
            parm.Add(new QueryParameter("@txt1", DbType.String, Item.Txt1));
            parm.Add(new QueryParameter("@txt2", DbType.String, Item.Txt2));
            parm.Add(new QueryParameter("@txt3", DbType.String, Item.Txt3));
            parm.Add(new QueryParameter("@txt4", DbType.String, Item.Txt4));
            parm.Add(new QueryParameter("@txt5", DbType.String, Item.Txt5));
            parm.Add(new QueryParameter("@txt6", DbType.String, Item.Txt6));
            parm.Add(new QueryParameter("@txt7", DbType.String, Item.Txt7));
            parm.Add(new QueryParameter("@txt8", DbType.String, Item.Txt8));
            parm.Add(new QueryParameter("@txt9", DbType.String, Item.Txt9));
            parm.Add(new QueryParameter("@txt10", DbType.String, Item.Txt10));
            parm.Add(new QueryParameter("@date1", DbType.DateTime, Item.Date1));
            parm.Add(new QueryParameter("@date2", DbType.DateTime, Item.Date2));
            parm.Add(new QueryParameter("@date3", DbType.DateTime, Item.Date3));
            parm.Add(new QueryParameter("@date4", DbType.DateTime, Item.Date4));
            parm.Add(new QueryParameter("@date5", DbType.DateTime, Item.Date5));
            parm.Add(new QueryParameter("@date6", DbType.DateTime, Item.Date6));
            parm.Add(new QueryParameter("@date7", DbType.DateTime, Item.Date7));
            parm.Add(new QueryParameter("@date8", DbType.DateTime, Item.Date8));
            parm.Add(new QueryParameter("@date9", DbType.DateTime, Item.Date9));
            parm.Add(new QueryParameter("@date10", DbType.DateTime, Item.Date10));
            parm.Add(new QueryParameter("@bol1", DbType.Boolean, Item.Bol1));
            parm.Add(new QueryParameter("@bol2", DbType.Boolean, Item.Bol2));
            parm.Add(new QueryParameter("@bol3", DbType.Boolean, Item.Bol3));
            parm.Add(new QueryParameter("@bol4", DbType.Boolean, Item.Bol4));
            parm.Add(new QueryParameter("@bol5", DbType.Boolean, Item.Bol5));
            parm.Add(new QueryParameter("@bol6", DbType.Boolean, Item.Bol6));
            parm.Add(new QueryParameter("@bol7", DbType.Boolean, Item.Bol7));
            parm.Add(new QueryParameter("@bol8", DbType.Boolean, Item.Bol8));
            parm.Add(new QueryParameter("@bol9", DbType.Boolean, Item.Bol9));
            parm.Add(new QueryParameter("@bol10", DbType.Boolean, Item.Bol10));
           
            // The grid's split columns come from these two properties, so they are saved under the
            // split parameter names.
            parm.Add(new QueryParameter("@SplitInvoice_Use", DbType.Boolean, Item.IsSplit));
            parm.Add(new QueryParameter("@IsMatch", DbType.Boolean, Item.IsMatch));
            parm.Add(new QueryParameter("@intercompanyaccount", DbType.String, Item.IntercompanyAccount));

            parm.Add(new QueryParameter("@Country", DbType.String, Item.Country));
            parm.Add(new QueryParameter("@CountryCode", DbType.String, Item.CountryCode));
            parm.Add(new QueryParameter("@AccountNumber", DbType.String, Item.AccountNumber));
            parm.Add(new QueryParameter("@SWIFT_BIC ", DbType.String, Item.SWIFT_BIC));

            _session.Invoices.ExecuteSp("p_Creditors_update6", parm);
            _session.Creditors.ItemsHasChanged = true;
        }

        /// <summary>
        /// Returns the creditor's invoices from p_Creditors_GetInvoices, or null when the result
        /// has no data. Errors are reported and also return null.
        /// </summary>
        public DataSet GetInvoices(CreditorInfo Cred)
        {
            try
            {
                var parm = new List<QueryParameter>();
                parm.Add(new QueryParameter("@id", DbType.Guid, Cred.id));
                var res = new DataResult("p_Creditors_GetInvoices", parm, QueryDestination.SQLServer, ref _session);
                if (res.HasData) return res.Ds; else return null;
            }
            catch (Exception exc)
            {
                _session.Exceptions.Report("Creditors.GetInvoices():" + exc.Message, exc);
                return null;
            }
        }

        /// <summary>
        /// Passes the creditor number to p_getSplitsByCreditorNo and returns its DataSet as is.
        /// Errors are reported and return null.
        /// </summary>
        public DataSet getSplitsByCreditorNo(string creditorNo)
        {
            try
            {
                var parm = new List<QueryParameter>();
                parm.Add(new QueryParameter("@CreditorNo", DbType.String, creditorNo));
                return _session.Invoices.ExecuteSp("p_getSplitsByCreditorNo", parm);
            }
            catch (Exception exc)
            {
                _session.Exceptions.Report("Syveza.Creditor.getSplitsByCreditorNo(" + creditorNo + ";): " + exc.Message, exc);
                return null;
            }
        }

        /// <summary>
        /// Same as getSplitsByCreditorNo but calls the _V2 procedure and reports under the _V2
        /// name.
        /// </summary>
        public DataSet getSplitsByCreditorNo_V2(string creditorNo)
        {
            try
            {
                var parm = new List<QueryParameter>();
                parm.Add(new QueryParameter("@CreditorNo", DbType.String, creditorNo));
                return _session.Invoices.ExecuteSp("p_getSplitsByCreditorNo_V2", parm);
            }
            catch (Exception exc)
            {
                _session.Exceptions.Report("Syveza.Creditor.getSplitsByCreditorNo_V2(" + creditorNo + ";): " + exc.Message,exc);
                return null;
            }
        }
    }
}
