/*
 * Loads accounting templates from a stored procedure into a cached list, saves and deletes them,
 * and applies a template to an invoice item. Applying a template goes through ExecuteTemplate. It
 * reloads the list, copies the template's accounting rows onto the item while writing field-change
 * history, stores the template's flow profile on the item, and can validate and start a flow. The
 * constructor hooks the session's invoice events, so a template run can also be started from
 * there. LoadItems fills _items and _ds, and ItemsAsDataset rebuilds its table from _ds's column
 * schema and _items whenever _itemsHasChanged is set.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.Linq;
using System.Text;
using Syveza;
using Syveza.BFOnline.Library;
using Syveza.BFOnline.Library.DTO.CustomList;
using Syveza.Entities;
using static Syveza.Enumerations;

namespace BFOnline.AccountingTemplate.Library
{
    /// <summary>
    /// Signature of AccountingTemplateChanged; the argument is the id of the template that changed.
    /// </summary>
    public delegate void AccountingTemplateChangedEventHandler(Guid templateID);

    public class AccountingTemplatesClass
    {
        /// <summary>
        /// Raised only through OnTemplateChanged, which checks for no attached handlers first.
        /// </summary>
        public event AccountingTemplateChangedEventHandler AccountingTemplateChanged;
        /// <summary>
        /// Cached templates. Null means not loaded yet: LoadItems fills it when null or on
        /// ForceReload, and Save and Delete edit it in place.
        /// </summary>
        private List<Syveza.Entities.AccountingTemplate> _items;
        /// <summary>
        /// Raw result of the last p_templates_get call; ItemsAsDataset copies the column schema of
        /// its first table.
        /// </summary>
        private DataSet _ds;
        /// <summary>
        /// Starts true so the first ItemsAsDataset call builds its table. LoadItems (after reading
        /// rows), Save, Delete and ClearCache set it, and ItemsAsDataset clears it after
        /// rebuilding.
        /// </summary>
        private bool _itemsHasChanged = true;
        /// <summary>
        /// Last table built by ItemsAsDataset, returned again while nothing has changed.
        /// </summary>
        private DataSet _dsItems;
        /// <summary>
        /// The searchMode _dsItems was built with; a call with the other mode rebuilds it.
        /// </summary>
        private bool _dsItemsSearchMode;
        private Session _session = null;



        public bool ExecuteAccountingTemplate(Guid itemId, Guid templateId)
        {
            return true;
        }

        /// <summary>
        /// Subscribes to three invoice events. loadTempExecute decides whether OnDoTemplateExecute
        /// runs ExecuteTemplate. ClearCache later removes the onBeforeRowSaved and onClearAllCache
        /// handlers but not this one.
        /// </summary>
        public AccountingTemplatesClass(Session session, bool loadTempExecute)
        {
            _session = session;
            _session.Invoices.onBeforeRowSaved += Invoices_onBeforeRowSaved;
            if (loadTempExecute)
                _session.Invoices.OnDoTemplateExecute += Invoices_OnDoTemplateExecute;
            _session.Invoices.onClearAllCache += ClearCache;
        }

        /// <summary>
        /// Any exception from CancelFlow is swallowed and reported as false. ExecuteTemplate
        /// ignores the result, so a failed cancel does not stop the new flow from being created.
        /// </summary>
        private bool CancelExistingFlow(Guid itemId)
        {
            try
            {
                _session.Flow.CancelFlow(itemId);
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Copies the accounting rows stored under the template's AccountingTemplateId (used as
        /// their itemid) onto ItemId, then writes one history event per copied row. If the template
        /// header lookup returns null, it writes nothing and still returns true. Any error
        /// propagates to the caller.
        /// </summary>
        private bool CreateAccountingInItem(Guid ItemId, Syveza.Entities.AccountingTemplate curTemplate, double amount)
        {
            try
            {
                TemplateHeader templateHeader = _session.ApiClient.CustomList_Template_GetById(curTemplate.AccountingTemplateId);
                if (templateHeader == null)
                    return true;
                   
                // Rows are read in sortid order, so the row with the lowest sortid is the one that
                // can receive the item's amount.
                DataSet ds = _session.Invoices.ExecuteSQL($"select * from accounting where itemid = '{curTemplate.AccountingTemplateId.ToString()}' order by sortid asc");
                // Gives each source row one new Guid, created in the first pass and reused in the
                // second. The standard and the user-defined insert for the same row therefore
                // share one id.
                Dictionary<DataRow, Guid> map = new Dictionary<DataRow, Guid>();
                // For each source row, this holds the history text being built and the upper-cased
                // column names already handled. A column that is a parameter of both procedures is
                // logged only once.
                Dictionary<DataRow, KeyValuePair<StringBuilder, List<string>>> flowevents = new Dictionary<DataRow, KeyValuePair<StringBuilder, List<string>>>();
                // The columns of this list profile decide which values appear in the history text;
                // only visible, editable ones are listed.
                ListProfile lp = _session.ListProfiles.Item("Kontering");
                var columns = lp.ListColumns; 

                // Two passes over the same rows: first every row goes through p_Accounting_Add,
                // then every row through p_Accounting_Add_UserDefined.
                foreach (var useStandardSP in new[] { true, false }) 
                {
                    List<ProcParameter> parameters = _session.Invoices.GetProcParameters(useStandardSP ? "p_Accounting_Add" : "p_Accounting_Add_UserDefined");
                    // Sized to the current procedure's parameter list and refilled for every row,
                    // so each ExecuteSp call gets a full set of fresh parameters.
                    SqlParameter[] sqlParamters = new SqlParameter[parameters.Count];
                    // Reset at the start of each pass, so the first row receives the item amount
                    // in both passes.
                    bool first = true;

                    foreach (DataRow dr in ds.Tables[0].Rows)
                    {
                        int i = 0;
                        foreach (ProcParameter param in parameters)
                        {
                            sqlParamters[i] = new SqlParameter();
                            sqlParamters[i].DbType = param.DataType;
                            sqlParamters[i].ParameterName = param.ParameterName;

                            // Column names are compared in lower case, so "ItemId" and "itemid"
                            // both map to the target item.
                            if (param.ColumnName.ToLower() == "itemid")
                            {
                                sqlParamters[i].Value = ItemId;
                            }
                            else if (param.ColumnName.ToLower() == "id")
                            {
                                Guid id;
                                if (!map.TryGetValue(dr, out id))
                                {
                                    id = Guid.NewGuid();
                                    map.Add(dr, id);
                                }
                                sqlParamters[i].Value = id;
                            }
                            else if (param.ColumnName.ToLower() == "amount")
                            {
                                // If UseAmount is false, the first row gets the item amount and
                                // every later row gets 0. With rows of 100 and 50 and an item
                                // amount of 250, the rows are written as 250 and 0. If UseAmount
                                // is true, they keep 100 and 50.
                                if (first && !templateHeader.UseAmount)
                                {
                                    sqlParamters[i].Value = amount;
                                }
                                else
                                {
                                    if (templateHeader.UseAmount)
                                        sqlParamters[i].Value = dr[param.ColumnName];
                                    else
                                        sqlParamters[i].Value = 0;
                                }
                            }
                            else if (param.ColumnName.ToLower() == "created")
                            {
                                // Local time of this process, not a database timestamp.
                                sqlParamters[i].Value = DateTime.Now;
                            }
                            else if (param.ColumnName.ToLower() == "ownername")
                            {
                                // Falls back to the translated "TEMPLATE" text when there is no
                                // user list or no current user.
                                sqlParamters[i].Value = _session.Users != null && _session.Users.CurrentUser != null ? _session.Users.CurrentUser.UserLogin : _session.Translate.GetText("TEMPLATE");
                            }
                            else
                            {
                                // Any other parameter takes the value of the same-named column in
                                // the template row. A parameter with no matching column throws,
                                // which aborts the whole copy.
                                sqlParamters[i].Value = dr[param.ColumnName];
                            }


                            KeyValuePair<StringBuilder, List<string>> eventMsg;
                            if (!flowevents.TryGetValue(dr, out eventMsg))
                            {
                                eventMsg = new KeyValuePair<StringBuilder, List<string>>(new StringBuilder(), new List<string>());
                                flowevents.Add(dr, eventMsg);
                            }

                            // Only the first occurrence of a column per row is considered for the
                            // history text.
                            if (!eventMsg.Value.Contains(param.ColumnName.ToUpperInvariant()))
                            {
                                eventMsg.Value.Add(param.ColumnName.ToUpperInvariant());
                                foreach (var col in columns)
                                {
                                    // Only visible, non-read-only profile columns are logged, and
                                    // the first name match ends the search.
                                    if (string.Equals(col.ColumnName, param.ColumnName, StringComparison.OrdinalIgnoreCase) && (col.Readonly == false) && (col.Visible == true))
                                    {
                                        // Entries are separated by a comma and a line break, e.g.
                                        // `<caption1>: "x", ` followed by a newline and
                                        // `<caption2>: "y"`.
                                        if (eventMsg.Key.Length > 0)
                                        {
                                            eventMsg.Key.Append(", \n");
                                        }
                                        // The caption is translated through the list profile's
                                        // name, and the value is the parameter value as text.
                                        eventMsg.Key.AppendFormat(CultureInfo.CurrentCulture, "{0}: \"{1}\"", _session.Translate.GetColumnText(lp.Name, col.ColumnName, col.Caption), sqlParamters[i].Value.ToString());
                                        break;
                                    }
                                }
                            }


                            i++;
                        }
                        // One insert per source row per pass: three template rows produce six
                        // procedure calls.
                        _session.Invoices.ExecuteSp(useStandardSP ? "p_Accounting_Add" : "p_Accounting_Add_UserDefined", sqlParamters);
                        first = false;
                    }

                }
 

                // Rows whose parameters matched no visible, editable column have empty text and
                // produce no history event.
                foreach (var kv in flowevents)
                {
                    if (kv.Value.Key.Length > 0)
                    {
                        kv.Value.Key.Append(".");
                        _session.Flow.AddHistoryEvent(ItemId, HistoryEvent.FieldChanged, kv.Value.Key.ToString());
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Writes a history entry with the old and new flow profile names, then stores the new id
        /// through p_Templates_updateflowprofileid. Any error in the history part is swallowed. For
        /// example, a null or missing FlowProfileId makes the Guid parse throw. In that case the
        /// history entry is skipped but the update still runs.
        /// </summary>
        public void UpdateFlowProfileIdInDB(Guid itemId, Guid flowProfileId)
        {
            try
            {
                DataSet ds = _session.Invoices.ExecuteSQL("SELECT FlowProfileId FROM Items WHERE Id = '" + itemId.ToString() + "'");
                Guid oldFlowProfileId = new Guid(ds.Tables[0].Rows[0][0].ToString());
                string oldFlowProfileName = "";
                string newFlowProfileName = "";

                // Names come from the cached profile list. An id with no matching profile leaves
                // its name as an empty string in the message.
                foreach (StepflowProfile stepProfile in _session.Flow.GetStepFlowProfiles(CollectionLoadOption.UseCache))
                {
                    if (stepProfile.Id.Equals(oldFlowProfileId))
                    {
                        oldFlowProfileName = stepProfile.Name;
                    }

                    if (stepProfile.Id.Equals(flowProfileId))
                    {
                        newFlowProfileName = stepProfile.Name;
                    }
                }

                // The entry is written only if FlowProfileId is an edit field of the current tree
                // item's view, e.g. `<label>: "Old" → "New".`
                foreach (InvoiceField field in _session.Invoices.GetInvoiceEditFields(_session.Invoices.CurrentTreeItem.ViewName))
                {
                    if (field.ColumnName == "FlowProfileId")
                    {
                        _session.Flow.AddHistoryEvent(itemId, HistoryEvent.FieldChanged, 
                            string.Format(CultureInfo.CurrentCulture, "{0}: \"{1}\" → \"{2}\".", 
                                _session.Translate.GetColumnText(field.ColumnTranslatorProfile, field.ColumnName, field.Label), oldFlowProfileName, newFlowProfileName));
                        break;
                    }
                }


            }
            catch
            {
            }

            // This step sits outside the try block, so the new profile id is stored even when the
            // history entry failed.
            SqlParameter[] sqlParamters = new SqlParameter[2];
            sqlParamters[0] = new SqlParameter();
            sqlParamters[0].DbType = DbType.Guid;
            sqlParamters[0].ParameterName = "@id";
            sqlParamters[0].Value = itemId;

            sqlParamters[1] = new SqlParameter();
            sqlParamters[1].DbType = DbType.Guid;
            sqlParamters[1].ParameterName = "@flowprofileid";
            sqlParamters[1].Value = flowProfileId;

            _session.Invoices.ExecuteSp("p_Templates_updateflowprofileid", sqlParamters);
        }

        /// <summary>
        /// Keeps the in-memory current row in step with the database, so a later save of the row
        /// does not write back the old profile, and the Flow field shows the new profile.
        /// </summary>
        private void SetItemFlowId(Guid itemId, Guid flowProfileId)
        {
            if (_session.Invoices.CurrentRow != null)
            {
                _session.Invoices.CurrentRow["FlowProfileId"] = flowProfileId;
            }
            UpdateFlowProfileIdInDB(itemId, flowProfileId);
            // Fired last, once both the in-memory row and the database hold the new id.
            _session.Invoices.FireonFlowProfileChange(flowProfileId);
        }

        /// <summary>
        /// Applies a template to an item. startFlow decides whether a flow is created, and
        /// doValidation decides whether document validation must pass first. If templateId is not
        /// found, only RowChanged is reset.
        /// </summary>
        public void ExecuteTemplate(Guid ItemId, Guid templateId, bool startFlow, bool doValidation)
        {
            // Forces a reload, so changes made to templates elsewhere are seen before the lookup.
            this.LoadItems(CollectionLoadOption.ForceReload);
            
            Syveza.Entities.AccountingTemplate curTemplate = Item(templateId);

            if (curTemplate != null)
            {
                // When this returns null, the accounting is still copied, but the flow profile and
                // flow are left untouched.
                StepflowProfile curFlowProfile = _session.Flow.GetStepFlowprofileById(curTemplate.FlowProfileId);

                if (_session.Flow.IsDocumentReadyForNewFlow(ItemId) || true)
                {
                    // The item's current amount is what the first copied accounting row may
                    // receive.
                    ItemRow ir = _session.ItemRow.CreateByItemId(ItemId);
                    this.CreateAccountingInItem(ItemId, curTemplate, ir.Amount);
                    // Fired after all inserts, so listeners reload the accounting that now
                    // includes the copied rows.
                    _session.Accounting.FireOnReloadAccounting();

                    if (curFlowProfile != null)
                    {
                        bool validationPass = true;
                        
                        // The profile is stored on the item even when startFlow is false or
                        // validation fails below.
                        this.SetItemFlowId(ItemId, curFlowProfile.Id);
                        
                        if (startFlow)
                        {
                            if (doValidation)
                            {
                                // On failure, the invalid fields are written to history as a
                                // bullet list, e.g. "   • A\r\n   • B", and no flow is started.
                                var invalidFields = _session.ApiClient.DocumentValidation(ItemId, (int)Syveza.BFOnline.Library.Enums.ValidationContext.Flow).ToArray();
                                if (invalidFields.Length > 0)
                                {
                                    string invalidFields_string = string.Join("\r\n", invalidFields.Select(f => string.Format("   • {0}", f)));
                                    validationPass = false;
                                    _session.Flow.AddHistoryEvent(ItemId, HistoryEvent.System, invalidFields_string);
                                }
                            }

                            if (validationPass)
                            {
                                // Any running flow is cancelled before the new one is created from
                                // the template's profile.
                                this.CancelExistingFlow(ItemId);
                                _session.ApiClient.CreateFlow(ItemId, curFlowProfile.Id);

                                if (ir.Amount <= curTemplate.Amount && curTemplate.AutoApprove)
                                {
                                }
                            }
                        }
                    }
                }
                else
                {
                    _session.Flow.AddHistoryEvent(ItemId, HistoryEvent.System, _session.Translate.GetText("TEMPLATE_USE_NOT_READY_FLOW"));
                }
            }
            // Reset on every path, including when the template was not found.
            _session.Invoices.RowChanged = false;
        }

        /// <summary>
        /// Runs the template without document validation.
        /// </summary>
        public void ExecuteTemplate(Guid ItemId, Guid templateId, bool startFlow)
        {
            this.ExecuteTemplate(ItemId, templateId, startFlow, false);
        }
        
        /// <summary>
        /// Validation is always requested here. Only a Flow_Autostart value of exactly "1" also
        /// starts the flow.
        /// </summary>
        void Invoices_OnDoTemplateExecute(Guid ItemId, Guid templateId)
        {
            if (_session.Configuration.GetKeyValue("Flow_Autostart") == "1")
                this.ExecuteTemplate(ItemId, templateId, true, true);
            else
                this.ExecuteTemplate(ItemId, templateId, false, true);
        }

        void Invoices_onBeforeRowSaved()
        {
            
        }

        /// <summary>
        /// Raises AccountingTemplateChanged when at least one handler is attached.
        /// </summary>
        public void OnTemplateChanged(Guid templateId)
        {
            if (AccountingTemplateChanged != null)
                AccountingTemplateChanged(templateId);
        }

        /// <summary>
        /// Drops the cached list and unhooks two session handlers. Once unhooked, a later
        /// session-wide cache clear no longer reaches this instance. _itemsHasChanged is set only
        /// when a list was loaded.
        /// </summary>
        public void ClearCache()
        {
            if (_items != null)
            {
                _items.Clear();
                _items = null;
                _itemsHasChanged = true;
            }

            _session.Invoices.onBeforeRowSaved -= Invoices_onBeforeRowSaved;
            _session.Invoices.onClearAllCache -= ClearCache;
        }

        public DataSet ItemsAsDataset()
        {
            return ItemsAsDataset(false);
        }

        /// <summary>
        /// Active flag plus an inclusive date window against today. A template with no stored end
        /// date loads with DateTime.MinValue, which this check treats as past its end.
        /// </summary>
        public bool IsTemplateActive(Syveza.Entities.AccountingTemplate item)
        {
            if (!item.Active)
                return false;
            if (item.StartDate > DateTime.Today)
                return false;
            if (item.EndDate < DateTime.Today)
                return false;
            return true;
        }

        /// <summary>
        /// Same rules as IsTemplateActive, plus a case-insensitive creditor number match.
        /// </summary>
        public bool ValidateListTemplate(Syveza.Entities.AccountingTemplate item, string creditor)
        {
            if (!item.Active)
                return false;
            if (item.CreditorNumber.ToLower() != creditor.ToLower())
                return false;
            if (item.StartDate > DateTime.Today)
                return false;
            if (item.EndDate < DateTime.Today)
                return false;
            return true;
        }

        /// <summary>
        /// onlyLineCopy must equal IsOnlyLineCopy: true keeps only line-copy templates, and false
        /// excludes them.
        /// </summary>
        public bool ValidateListTemplate(Syveza.Entities.AccountingTemplate item, string creditor, bool onlyLineCopy)
        {
            if (!item.Active)
                return false;
            if (item.CreditorNumber.ToLower() != creditor.ToLower())
                return false;
            if (item.StartDate > DateTime.Today)
                return false;
            if (item.EndDate < DateTime.Today)
                return false;
            if (onlyLineCopy && !item.IsOnlyLineCopy)
                return false;
            if (!onlyLineCopy && item.IsOnlyLineCopy)
                return false;
            return true;
        }

        /// <summary>
        /// Returns only templates that are not line-copy templates.
        /// </summary>
        public List<Syveza.Entities.AccountingTemplate> GetTemplatesByVendor(string vendorNo)
        {
            return GetTemplatesByVendor(vendorNo, false);
        }

        /// <summary>
        /// Reloads from the database on every call. This replaces _items with a new list, so lists
        /// returned earlier are not updated.
        /// </summary>
        public List<Syveza.Entities.AccountingTemplate> GetTemplatesByVendor(string vendorNo, bool onlyLineCopy)
        {
            List<Syveza.Entities.AccountingTemplate> retval = new List<Syveza.Entities.AccountingTemplate>();
            foreach (Syveza.Entities.AccountingTemplate item in this.GetAccountingTemplates(CollectionLoadOption.ForceReload))
            {
                if (ValidateListTemplate(item, vendorNo, onlyLineCopy))
                {
                    retval.Add(item);
                }
            }
            return retval;
        }

        /// <summary>
        /// Returns the cached dataset until a load, save or delete marks the list as changed. The
        /// cached copy is returned only when it was built for the same searchMode.
        /// </summary>
        public DataSet ItemsAsDataset(bool searchMode)
        {
            if (!_itemsHasChanged && _dsItemsSearchMode == searchMode)
                return _dsItems;

            // LoadItems also sets _ds, whose first table supplies the column schema below.
            if (_items == null)
                LoadItems();

            DataSet dsReturn = new DataSet();
            DataTable dt = dsReturn.Tables.Add();

            // Column names are lower-cased. The mixed-case names assigned below still resolve,
            // because DataRow lookup by name falls back to a case-insensitive match.
            foreach (DataColumn dc in _ds.Tables[0].Columns)
            {
                dt.Columns.Add(dc.ColumnName.ToLower(), dc.DataType);
            }

            foreach (Syveza.Entities.AccountingTemplate item in _items)
            {
                // In search mode, templates that IsTemplateActive rejects are left out.
                if (!searchMode || IsTemplateActive(item))
                {
                    var dr = dt.Rows.Add();
                    dr["id"] = item.id;
                    dr["Created"] = item.Created;
                    dr["Name"] = item.Name;
                    dr["CreditorNumber"] = item.CreditorNumber;
                    dr["CreditorName"] = item.CreditorName;
                    dr["Amount"] = item.Amount;
                    dr["FlowProfileId"] = item.FlowProfileId;
                    dr["AutoApprove"] = item.AutoApprove;
                    dr["StartDate"] = item.StartDate;
                    dr["EndDate"] = item.EndDate;
                    dr["Private"] = item.IsPrivate;
                    dr["OnlyLineCopy"] = item.IsOnlyLineCopy;
                    dr["CreatedBy"] = item.CreatedBy;
                    dr["Active"] = item.Active;
                }
            }

            // Cached together with its mode, so the same call returns this table until something
            // sets _itemsHasChanged.
            _dsItems = dsReturn;
            _dsItemsSearchMode = searchMode;
            _itemsHasChanged = false;
            return dsReturn;
        }

        /// <summary>
        /// Reads one column of a template's row directly from the table. Closing brackets in the
        /// name are doubled inside the brackets. Returns "" when there is no result or on any
        /// error, e.g. an unknown column.
        /// </summary>
        public string GetColumnValue(Syveza.Entities.AccountingTemplate template, string columnName)
        {
            string retval = "";
            try
            {
                string sql = "SELECT [" + columnName.Replace("]", "]]") + "] FROM templates WHERE id='" + template.id.ToString() + "'";
                DataSet ds = _session.Invoices.ExecuteSQL(sql);
                if (ds == null)
                    return retval;
                if (ds.Tables.Count == 0)
                    return retval;
                if (ds.Tables[0].Rows.Count == 0)
                    return retval;
                return ds.Tables[0].Rows[0][columnName].ToString();
            }
            catch { return retval; }
        }

        /// <summary>
        /// Deletes through p_Templates_delete, then drops the item from the cache. Any error is
        /// rethrown as a plain Exception carrying only the message.
        /// </summary>
        public void Delete(Syveza.Entities.AccountingTemplate item)
        {
            try
            {
                SqlParameter[] sqlParamters = new SqlParameter[1];
                sqlParamters[0] = new SqlParameter();
                sqlParamters[0].DbType = DbType.Guid;
                sqlParamters[0].ParameterName = "@id";
                sqlParamters[0].Value = item.id;

                _session.Invoices.ExecuteSp("p_Templates_delete", sqlParamters);
                // Removal depends on the list's Contains, so it only affects an object the list
                // considers equal to this one.
                if (_items.Contains(item))
                    _items.Remove(item);
                _itemsHasChanged = true;
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Loads the list if needed, then searches it linearly. Returns null when no template has
        /// this id.
        /// </summary>
        public Syveza.Entities.AccountingTemplate Item(Guid id)
        {
            try
            {
                LoadItems();
                foreach (Syveza.Entities.AccountingTemplate item in _items)
                {
                    if (item.id == id)
                        return item;
                }
                return null;
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message);
            }
        }


        /// <summary>
        /// Reloads on ForceReload or when nothing is cached, and returns the cached list itself,
        /// not a copy.
        /// </summary>
        public List<Syveza.Entities.AccountingTemplate> GetAccountingTemplates(CollectionLoadOption LoadOption = CollectionLoadOption.UseCache)
        {
            if (LoadOption == CollectionLoadOption.ForceReload || _items == null)
                LoadItems(LoadOption);

            return _items;
        }

        public void LoadItems()
        {
            LoadItems(CollectionLoadOption.UseCache);
        }

        /// <summary>
        /// With UseCache, an already loaded list is kept. An empty or missing result leaves _items
        /// empty and _itemsHasChanged as it was. An error is reported through the session and
        /// leaves the rows read so far: if the third row fails, _items holds two templates.
        /// </summary>
        public void LoadItems(CollectionLoadOption LoadOption)
        {
            try
            {
                if (_items == null || LoadOption == CollectionLoadOption.ForceReload)
                {
                    _items = new List<Syveza.Entities.AccountingTemplate>();

                    // _ds is replaced even when the result is null, which ItemsAsDataset depends
                    // on for its schema.
                    DataSet ds = _session.Invoices.ExecuteSp("p_templates_get", (SqlParameter[])null);
                    _ds = ds;

                    if (ds == null)
                        return;
                    if (ds.Tables.Count == 0)
                        return;
                    if (ds.Tables[0].Rows.Count == 0)
                        return;

                    foreach (DataRow dr in ds.Tables[0].Rows)
                    {
                        Syveza.Entities.AccountingTemplate item = new Syveza.Entities.AccountingTemplate(ref _session);
                        item.id = new Guid(dr["id"].ToString());

                        // Null dates become DateTime.MinValue. Save turns MinValue back into
                        // DBNull, so a null date survives a load-and-save round trip.
                        if (dr["Created"] == DBNull.Value)
                            item.Created = DateTime.MinValue; else
                            item.Created = DateTime.Parse(dr["created"].ToString());
                        item.Name = dr["Name"].ToString();
                        item.CreditorNumber = dr["CreditorNumber"].ToString();
                        item.CreditorName = dr["CreditorName"].ToString();
                        item.Amount = double.Parse(dr["Amount"].ToString());

                        if (dr["FlowProfileId"] == DBNull.Value)
                            item.FlowProfileId = Guid.Empty; else
                            item.FlowProfileId = new Guid(dr["FlowProfileId"].ToString());
                        if (dr["AutoApprove"] == DBNull.Value)
                            item.AutoApprove = false; else
                            item.AutoApprove = bool.Parse(dr["AutoApprove"].ToString());
                        if (dr["StartDate"] == DBNull.Value)
                            item.StartDate = DateTime.MinValue; else
                            item.StartDate = DateTime.Parse(dr["StartDate"].ToString());
                        if (dr["EndDate"] == DBNull.Value)
                            item.EndDate = DateTime.MinValue; else
                            item.EndDate = DateTime.Parse(dr["EndDate"].ToString());
                        if (dr["Private"] == DBNull.Value)
                            item.IsPrivate = false; else
                            item.IsPrivate = bool.Parse(dr["Private"].ToString());


                        // This id is the itemid under which CreateAccountingInItem finds the rows
                        // to copy.
                        if (dr["AccountingTemplate"] == DBNull.Value)
                            item.AccountingTemplateId = Guid.Empty; else
                            item.AccountingTemplateId = new Guid(dr["AccountingTemplate"].ToString());

                        if (dr["Active"] == DBNull.Value)
                            item.Active= false; else
                            item.Active = bool.Parse(dr["Active"].ToString());

                        if (dr["CreatedBy"] == DBNull.Value)
                            item.CreatedBy = ""; else
                            item.CreatedBy = dr["CreatedBy"].ToString();
                        // Read in its own try block, so a missing column or an unparsable value
                        // yields false instead of aborting the load.
                        try
                        {
                            if (dr["OnlyLineCopy"] == DBNull.Value)
                                item.IsOnlyLineCopy = false; else
                                item.IsOnlyLineCopy = bool.Parse(dr["OnlyLineCopy"].ToString());
                        }
                        catch
                        {
                            item.IsOnlyLineCopy = false;
                        }


                        _items.Add(item);
                    }

                    _itemsHasChanged = true;
                }
            }
            catch (Exception ex)
            {
                _session.Exceptions.Report("Templates.LoadItems():" + ex.Message, ex);
            }
        }

        /// <summary>
        /// Compares creditor numbers after trimming and lower-casing. If several templates share a
        /// creditor, the first in procedure order is returned.
        /// </summary>
        public Syveza.Entities.AccountingTemplate GetByNumber(string number)
        {
            LoadItems();
            foreach (Syveza.Entities.AccountingTemplate item in _items)
            {
                if (item.CreditorNumber.ToLower().Trim() == number.ToLower().Trim())
                    return item;
            }
            return null;
        }

        /// <summary>
        /// Same matching as GetByNumber, on the template name.
        /// </summary>
        public Syveza.Entities.AccountingTemplate GetByName(string templateName)
        {
            LoadItems();
            foreach (Syveza.Entities.AccountingTemplate item in _items)
            {
                if (item.Name.ToLower().Trim() == templateName.ToLower().Trim())
                    return item;
            }
            return null;
        }

        /// <summary>
        /// Returns the cached list itself; callers that change it change the cache.
        /// </summary>
        public List<Syveza.Entities.AccountingTemplate> Items()
        {
            try
            {
                LoadItems();
                return _items;
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Assigns a new id when the item has none, adds it to the cache, and writes it through the
        /// update procedure. Any error is rethrown as a plain Exception carrying only the message.
        /// </summary>
        public void Save(Syveza.Entities.AccountingTemplate item)
        {
            try
            {
                if (item.id == Guid.Empty)
                    item.id = Guid.NewGuid();
                if (_items == null)
                    _items = new List<Syveza.Entities.AccountingTemplate>();
                if (!_items.Contains(item))
                    _items.Add(item);

                List<QueryParameter> sqlParameters = new List<QueryParameter>();
                sqlParameters.Add(new QueryParameter("@id", DbType.Guid, item.id));
                sqlParameters.Add(new QueryParameter("@Name", DbType.String, item.Name));
                sqlParameters.Add(new QueryParameter("@CreditorNumber", DbType.String, item.CreditorNumber));
                sqlParameters.Add(new QueryParameter("@CreditorName", DbType.String, item.CreditorName));
                // The double amount is sent with a Decimal parameter type.
                sqlParameters.Add(new QueryParameter("@Amount", DbType.Decimal, item.Amount));
                sqlParameters.Add(new QueryParameter("@FlowProfileId", DbType.Guid, item.FlowProfileId));

                // DateTime.MinValue is written as NULL, matching how LoadItems reads a null date.
                if (item.StartDate == DateTime.MinValue)
                    sqlParameters.Add(new QueryParameter("@StartDate", DbType.DateTime, DBNull.Value)); else
                    sqlParameters.Add(new QueryParameter("@StartDate", DbType.DateTime, item.StartDate));

                if (item.EndDate == DateTime.MinValue)
                    sqlParameters.Add(new QueryParameter("@EndDate", DbType.DateTime, DBNull.Value)); else
                    sqlParameters.Add(new QueryParameter("@EndDate", DbType.DateTime, item.EndDate));

                sqlParameters.Add(new QueryParameter("@Private", DbType.Boolean, item.IsPrivate));
                sqlParameters.Add(new QueryParameter("@CreatedBy", DbType.String, item.CreatedBy));
                sqlParameters.Add(new QueryParameter("@Active", DbType.Boolean, item.Active));
                sqlParameters.Add(new QueryParameter("@AutoApprove", DbType.Boolean, item.AutoApprove));
                sqlParameters.Add(new QueryParameter("@AccountingTemplate", DbType.Guid, item.AccountingTemplateId));
                sqlParameters.Add(new QueryParameter("@OnlyLineCopy", DbType.Boolean, item.IsOnlyLineCopy));

                _session.Invoices.ExecuteSp("p_templates_updateV3", sqlParameters);

                _itemsHasChanged = true;
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Runs p_Templates_GetInvoices for the template. Returns null both when there is no data
        /// and after reporting an error.
        /// </summary>
        public DataSet GetInvoices(Syveza.Entities.AccountingTemplate template)
        {
            try
            {
                List<QueryParameter> sqlParameters = new List<QueryParameter>();
                sqlParameters.Add(new QueryParameter("@id", DbType.Guid, template.id));

                DataResult dr = new DataResult("p_Templates_GetInvoices", 
                    sqlParameters, QueryDestination.AppData, ref _session);
                if (dr.HasData)
                    return dr.Ds;
                else
                    return null;
            }
            catch (Exception ex)
            {
                _session.Exceptions.Report("Templates.GetInvoices():" + ex.Message, ex);
                return null;
            }
        }
    }
}
