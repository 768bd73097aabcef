/*
 * Wraps the server's REST endpoints for a Windows Forms client: each public method builds one
 * RestSharp request, attaches a bearer token, executes it synchronously and maps the reply to a
 * DTO, bool, string or DataSet. Two tokens are held as shared state. LoginToken is filled by the
 * user login and Token by the company or customer login, and each method reads one of them, so it
 * must run after the matching login. A single shared RestClient is pointed at the token base URL
 * during logins and rebuilt on the API base URL afterwards; many methods reuse it as it stands, so
 * a login, the URL constructor or a rebuilding method must run first. Failures are mostly turned
 * into null, false, an empty list, a default object or a DataSet named EMPTY, while the generic
 * JSON helpers raise an exception that carries the response body. Stored-procedure and custom-list
 * calls move DataSets as XML and swap core-library assembly names in both directions.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.IO;
using Syveza.BFOnline.Library.DTO;
using Newtonsoft.Json;
using System.Data;
using System.Xml;
using System.Windows.Forms;
using System.Data.SqlClient;
using System.Xml.Serialization;
using Syveza.BFOnline.Library.DTO.CustomList;
using static Syveza.BFOnline.Library.DTO.AdminLogInfo;
using Syveza.BFOnline.Library.DTO.Message;
using RestSharp;

namespace Syveza.BFOnline.Library
{
    /// <summary>
    /// One instance carries one session: both tokens, the integration flags parsed at company login
    /// and the shared client all live on the instance, so separate sessions need separate
    /// instances.
    /// </summary>
    public class WebApiClientClass
    {

        /// <summary>
        /// Shared client reused by most methods. Logins move its base between the token URL and
        /// _apiUrl, and many methods replace it with a fresh client on _apiUrl before executing. It
        /// is null after the parameterless constructor until some method builds one.
        /// </summary>
        private RestSharp.RestClient _restClient;
        /// <summary>
        /// Copies of the constructor URLs, together with _defaultTokenUrl below. The ApiUrl setter
        /// restores them when it is given an empty string.
        /// </summary>
        private string _defautApiUrl = "";
        private string _defaultTokenUrl = "";
        /// <summary>
        /// Live base URLs: _apiUrl serves the data endpoints and _tokenUrl the login endpoints. The
        /// ApiUrl setter can replace both.
        /// </summary>
        private string _apiUrl = "";
        private string _tokenUrl = "";
        private string _ralm = "";

        /// <summary>
        /// User-level token set by ValidateUserLogin. It is the bearer for user, company-list,
        /// out-of-office, template and message calls, and ValidateCompanyLogin and
        /// ValidateImpersonationLogin need it.
        /// </summary>
        public TokenData LoginToken { get; set; }

        //Login token if user has to select company
        public TokenData Token { get; set; }
        /// <summary>
        /// Last login error, replaced by each failed ValidateUserLogin, ValidateLogin or
        /// ValidateCompanyLogin. A successful login leaves the previous value in place.
        /// </summary>
        public LoginErrorResponse Response { get; set; }
        public bool isImitating { get; set; }

        /// <summary>
        /// This flag and HasSalesOrderIntegration below are recomputed by each successful
        /// ValidateCompanyLogin from the integrations in the company token.
        /// </summary>
        public bool HasMatchIntegration { get; set; }
        public bool HasSalesOrderIntegration { get; set; }

        /// <summary>
        /// Leaves every URL empty and creates no client, so ApiUrl must be set and a
        /// client-building method called before any method that executes on the shared client.
        /// </summary>
        public WebApiClientClass()
        {
            _restClient = null;
        }

        /// <summary>
        /// Stores both URLs as the live values and as the defaults for ApiUrl's empty-string reset.
        /// It also prepares the shared client on the API URL, so data methods work as soon as a
        /// token is set.
        /// </summary>
        public WebApiClientClass(string apiUrl, string tokenUrl)
        {
            this._tokenUrl = tokenUrl;
            this._apiUrl = apiUrl;
            this._defaultTokenUrl = _tokenUrl;
            this._defautApiUrl = _apiUrl;
            _restClient = new RestClient(apiUrl);
        }

        /// <summary>
        /// The getter returns the API base. The setter takes a server root and derives both bases
        /// from it.
        /// </summary>
        public string ApiUrl
        {
            get
            {
                return _apiUrl;
            }
            set
            {
                // A non-empty root becomes the token base unchanged. The API base gets "api"
                // appended with exactly one slash before it: a root ending in "/" gets "api", any
                // other gets "/api", so "srv" and "srv/" both give an API base ending in
                // "srv/api". The shared client is not rebuilt here; callers such as the
                // five-argument ResetPassword rebuild it themselves.
                if (value.Length > 0)
                {
                    _tokenUrl = value;
                    if (value.EndsWith("/"))
                        _apiUrl = value + "api";
                    else _apiUrl = value + "/api";
                }
                else
                {
                    // An empty value restores the constructor URLs; after the parameterless
                    // constructor those are empty too.
                    _tokenUrl = _defaultTokenUrl;
                    _apiUrl = _defautApiUrl;
                }
            }
        }


        /// <summary>
        /// Main login - User logging in this grants access to the main webapi
        /// </summary>
        /// <param name="clientId"></param>
        /// <param name="clientSecret"></param>
        /// <param name="userName"></param>
        /// <param name="password"></param>
        /// <param name="ralm"></param>
        /// <param name="useApiCalls"></param>
        /// <returns></returns>
        public bool ValidateUserLogin(string clientId, string clientSecret, string userName, string password, string ralm, bool useApiCalls, string verificationCode = "")
        {
            // Posts a password grant to the token endpoint with client credentials, user, realm,
            // client version and optional verification code. On 200 the body becomes LoginToken
            // and true is returned; otherwise LoginToken stays null, Response describes the error
            // and false is returned. Clearing LoginToken first means a failed attempt never leaves
            // an older token usable. Both outcomes end with the shared client on the API base, so
            // data calls can follow directly.
            LoginToken = null;

            // ServicePointManager settings are process-wide and affect connections created
            // afterwards, not only this client. Nagle is disabled when useApiCalls is set, and the
            // per-host connection limit is raised to 100.
            if (useApiCalls)
                System.Net.ServicePointManager.UseNagleAlgorithm = false;

            // Token endpoints live under the token base, not the API base, so the shared client is
            // rebased before the request.
            _restClient = new RestClient(this._tokenUrl);
            System.Net.ServicePointManager.DefaultConnectionLimit = 100;

            if (useApiCalls)
                System.Net.ServicePointManager.UseNagleAlgorithm = false;

            // Build request
            var request = new RestRequest("token", Method.POST);

            // Asks the server to keep the TCP connection open for the calls that follow.
            request.AddHeader("Connection", "keep-alive");

            // On a POST these parameters are sent as form-urlencoded fields, the shape a
            // password-grant token endpoint reads.
            request.AddParameter("client_id", clientId);
            request.AddParameter("client_secret", clientSecret);
            request.AddParameter("grant_type", "password");
            request.AddParameter("username", userName);
            request.AddParameter("password", password);
            request.AddParameter("LoginRalm", ralm);
            // Application.ProductVersion reads the host executable's version, so the server sees
            // the calling application's version rather than this library's.
            request.AddParameter("ClientVersion", Application.ProductVersion);
            // When no second factor applies, an empty code is still sent as an empty field.
            request.AddParameter("verification_code", verificationCode);

            // Execute is synchronous and reports HTTP errors through the response rather than by
            // throwing, so every outcome is decided by StatusCode below.
            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                // The body is the token JSON; its access_token field is what later methods put
                // into the Authorization header.
                LoginToken = JsonConvert.DeserializeObject<TokenData>(response.Content);
                _restClient = new RestClient(this._apiUrl);
                return true;
            }
            else
            {
                LoginToken = null;
                //Special case for syveza type user - sends error back
                if (userName.ToLower() == "syveza")
                {
                    // Lower-casing makes the user-name match case-insensitive. The body is shown
                    // as the text and the RestSharp error message as the caption, and the call
                    // blocks until the box is closed.
                    MessageBox.Show(response.Content, response.ErrorMessage);
                }
                // header takes RestSharp's error message and error takes the body parsed as
                // LoginError; a body that Json.NET cannot read as LoginError makes the exception
                // leave this method.
                Response = new LoginErrorResponse()
                {
                    header = response.ErrorMessage,
                    error = JsonConvert.DeserializeObject<LoginError>(response.Content)
                };
                // Rebasing on failure too keeps the shared client off the token base whichever way
                // the login ends.
                _restClient = new RestClient(this._apiUrl);
                return false;
            }
        }



        /// <summary>
        /// Selection of customer
        /// </summary>
        /// <param name="clientId"></param>
        /// <param name="clientSecret"></param>
        /// <param name="userName"></param>
        /// <param name="password"></param>
        /// <param name="ralm"></param>
        /// <param name="useApiCalls"></param>
        /// <returns></returns>
        public bool ValidateLogin(string serial, string clientId, string clientSecret, string userName, string password, string ralm, bool useApiCalls)
        {
            // Runs the same password-grant exchange as ValidateUserLogin, with an extra serial
            // field that picks the customer and no verification code. Success fills Token, the
            // company-scoped token that most data methods read, instead of LoginToken. Failure
            // clears Token, fills Response and rebases the shared client the same way.
            Token = null;

            if (useApiCalls)
                System.Net.ServicePointManager.UseNagleAlgorithm = false;

            _restClient = new RestClient(this._tokenUrl);
            System.Net.ServicePointManager.DefaultConnectionLimit = 100;

            if (useApiCalls)
                System.Net.ServicePointManager.UseNagleAlgorithm = false;

            // Build request
            var request = new RestRequest("token", Method.POST);
            request.AddHeader("Connection", "keep-alive");

            request.AddParameter("client_id", clientId);
            request.AddParameter("client_secret", clientSecret);
            request.AddParameter("grant_type", "password");
            request.AddParameter("username", userName);
            request.AddParameter("password", password);
            // serial selects which customer the issued token is scoped to.
            request.AddParameter("serial", serial);
            request.AddParameter("LoginRalm", ralm);
            request.AddParameter("ClientVersion", Application.ProductVersion);

            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                Token = JsonConvert.DeserializeObject<TokenData>(response.Content);
                _restClient = new RestClient(this._apiUrl);
                return true;
            }
            else
            {
                Token = null;
                //Special case for syveza type user - sends error back
                if (userName.ToLower() == "syveza")
                {
                    MessageBox.Show(response.Content, response.ErrorMessage);
                }
                Response = new LoginErrorResponse()
                {
                    header = response.ErrorMessage,
                    error = JsonConvert.DeserializeObject<LoginError>(response.Content)
                };
                _restClient = new RestClient(this._apiUrl);
                return false;
            }
        }
        /// <summary>
        /// This makes an impersonation login into the selected client
        /// You need to be logged into the rest webapi token and have the imitation permission, set by the backend to the user
        /// you are logging in with.
        /// </summary>
        /// <param name="clientId"></param>
        /// <param name="clientSecret"></param>
        /// <param name="userName"></param>
        /// <param name="ralm"></param>
        /// <returns></returns>
        public TokenData ValidateImpersonationLogin(string clientId, string clientSecret, string userName, string ralm)
        {
            // Requests a token for another user within the current session. The bearer is
            // LoginToken, which is read without a null check, so ValidateUserLogin must have
            // succeeded first. The issued token is returned, not stored; null stands for any
            // non-200 answer, and Response is not touched. The shared client is rebased to the API
            // base on both paths.
            _restClient = new RestClient(this._tokenUrl);

            // Build request
            var request = new RestRequest("token/impersonate", Method.POST);
            System.Net.ServicePointManager.DefaultConnectionLimit = 100;
            request.AddHeader("Connection", "keep-alive");
            request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

            // No password field is sent here, unlike the other grants; the request identifies the
            // target only by userName under the bearer token.
            request.AddParameter("client_id", clientId);
            request.AddParameter("client_secret", clientSecret);
            request.AddParameter("grant_type", "password");
            request.AddParameter("username", userName);
            request.AddParameter("LoginRalm", ralm);
            request.AddParameter("ClientVersion", Application.ProductVersion);
            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                TokenData tok = JsonConvert.DeserializeObject<TokenData>(response.Content);
                _restClient = new RestClient(this._apiUrl);
                return tok;
            }
            else
            {
                _restClient = new RestClient(this._apiUrl);
                return null;
            }
        }

        /// <summary>
        /// Asks the token endpoint, without a bearer token, to send a new verification code for
        /// login, and returns the server's boolean on 200 or false otherwise. It rebases the shared
        /// client to the token base and leaves it there. Methods that execute on the shared client
        /// without rebuilding it then resolve against the token base until a login or a rebuilding
        /// method runs.
        /// </summary>
        public bool ResendAuthenticationCode(string login)
        {
            var request = new RestRequest("Token/ResendVerificationToken", Method.POST);
            _restClient = new RestClient(this._tokenUrl);

            // login travels in the query string, while ClientVersion, added with AddParameter on a
            // POST, goes into the form body.
            request.AddQueryParameter("login", login);

            request.AddParameter("ClientVersion", Application.ProductVersion);
            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return JsonConvert.DeserializeObject<bool>(response.Content);
            }
            else
                return false;
        }

        /// <summary>
        /// Reads the missing-payment record for a customer serial under the company token; Token is
        /// read unchecked, so it must be set. On a GET, AddParameter places serial in the query
        /// string. Returns null on any non-200 answer.
        /// </summary>
        public MissingPaymentInfo MissingPaymentInfo_Get(string serial)
        {
            var request = new RestRequest("Customer/GetMissingPaymentInfo", Method.GET);
            _restClient = new RestClient(this._apiUrl);

            request.AddParameter("serial", serial);
            request.AddHeader("Authorization", "bearer " + Token.access_token);

            var response = _restClient.Execute(request);

            if(response.StatusCode == HttpStatusCode.OK)
            {
                return JsonConvert.DeserializeObject<MissingPaymentInfo>(response.Content);
            }
            else
                return null;
        }

        /// <summary>
        /// Asks whether the missing-payment notice should be shown for serial, which sits in the
        /// path, under the user token. The JSON boolean body is the answer, with false for any
        /// non-200 answer.
        /// </summary>
        public bool ShowMissingPaymentInfoToUser(string serial)
        {
            var request = new RestRequest("Customer/" + serial + "/ShowMissingPaymentInfoToUser", Method.GET);
            _restClient = new RestClient(this._apiUrl);

            request.AddHeader("Authorization", "bearer " + LoginToken.access_token);

            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return JsonConvert.DeserializeObject<bool>(response.Content);
            }
            else
                return false;
        }

        /// <summary>
        /// Like MissingPaymentInfo_Get, but serial sits in the path and the bearer is LoginToken,
        /// so this works before a company is selected.
        /// </summary>
        public MissingPaymentInfo MissingPaymentInfo_GetBySerial(string serial)
        {
            var request = new RestRequest("Customer/" + serial + "/GetMissingPaymentInfoBySerial", Method.GET);
            _restClient = new RestClient(this._apiUrl);

            request.AddHeader("Authorization", "bearer " + LoginToken.access_token);

            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return JsonConvert.DeserializeObject<MissingPaymentInfo>(response.Content);
            }
            else
                return null;
        }

        /// <summary>
        /// Starts phone verification by posting number as a form field under the user token.
        /// Returns the server's boolean, or false on non-200; UpdateValidatedPhoneNumber completes
        /// the step with the code.
        /// </summary>
        public bool SendVerificationToNumber(string number)
        {
            var request = new RestRequest("User/SendVerificationToNumber", Method.POST);
            _restClient = new RestClient(this._apiUrl);

            request.AddParameter("number", number);
            request.AddHeader("Authorization", "bearer " + LoginToken.access_token);

            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return JsonConvert.DeserializeObject<bool>(response.Content);
            }
            else
                return false;
        }

        /// <summary>
        /// Sends the number together with the code from the SendVerificationToNumber step. The
        /// result is true only when the server answers 200 with a true body.
        /// </summary>
        public bool UpdateValidatedPhoneNumber(string phoneNumber, string verificationCode)
        {
            var request = new RestRequest("User/UpdateValidatedPhoneNumer", Method.POST);
            _restClient = new RestClient(this._apiUrl);

            request.AddParameter("number", phoneNumber);
            request.AddParameter("verificationCode", verificationCode);
            request.AddHeader("Authorization", "bearer " + LoginToken.access_token);

            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return JsonConvert.DeserializeObject<bool>(response.Content);
            }
            else
                return false;
        }

        /// <summary>
        /// Exchanges the user token for a company token: with LoginToken as bearer and serial
        /// naming the company, a 200 body becomes Token and the integration flags are rebuilt from
        /// it. Without LoginToken the method returns false at once and leaves Token as it was. On a
        /// failed request Token is cleared and Response filled. Both request paths end with the
        /// shared client on the API base.
        /// </summary>
        public bool ValidateCompanyLogin(string serial)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("companytoken", Method.POST);
                _restClient = new RestClient(this._tokenUrl);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddParameter("serial", serial);
                request.AddParameter("ClientVersion", Application.ProductVersion);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    Token = JsonConvert.DeserializeObject<TokenData>(response.Content);
                    _restClient = new RestClient(this._apiUrl);

                    //Parse Intergration Types
                    HasMatchIntegration = false;
                    // Both flags are reset before parsing, so a company without integrations does
                    // not keep flags from a previously selected one.
                    HasSalesOrderIntegration = false;
                    // customerIntegrations only gates the loop; the entries come from
                    // Token.integrations, and each one's first two elements go to
                    // CustomerIntegration in order. One entry of a matching document type is
                    // enough to set its flag, and later entries never clear it.
                    if (!string.IsNullOrEmpty(Token.customerIntegrations))
                    {
                        foreach (var i in Token.integrations)
                        {
                            CustomerIntegration customerIntegration = new CustomerIntegration(i[0], i[1]);

                            if (customerIntegration.IntegrationDocumentType == Syveza.BFOnline.Library.Enums.IntegrationDocumentType.MATCH)
                                HasMatchIntegration = true;

                            if (customerIntegration.IntegrationDocumentType == Syveza.BFOnline.Library.Enums.IntegrationDocumentType.SALESORDER)
                                HasSalesOrderIntegration = true;
                        }
                    }


                    return true;
                }
                else
                {
                    Token = null;
                    _restClient = new RestClient(this._apiUrl);
                    Response = new LoginErrorResponse()
                    {
                        header = response.ErrorMessage,
                        error = JsonConvert.DeserializeObject<LoginError>(response.Content)
                    };
                }
            }
            return false;
        }

        /// <summary>
        /// Loads the language list under the user token. Every failure, including a missing token,
        /// yields an empty list rather than null, so callers can bind the result directly.
        /// </summary>
        public List<LanguageInfo> GetLanguages()
        {
            if (LoginToken != null) {
                // Build request
                var request = new RestRequest("User/Getlanguages", Method.GET);
                _restClient = new RestClient(this._apiUrl);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<LanguageInfo>>(response.Content);
                }
            }
            return new List<LanguageInfo>();
        }

        /// <summary>
        /// Posts the company user as a JSON body through AddJsonBody, which uses RestSharp's own
        /// serializer, under the company token. A null user or missing token returns false without
        /// a request. Success is judged by status alone.
        /// </summary>
        public bool SaveCompanyUser(CompanyUser userInfo)
        {
            if (Token != null && userInfo != null)
            {
                // Build request
                var request = new RestRequest("User/SaveCompanyUser", Method.POST);
                _restClient = new RestClient(this._apiUrl);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddJsonBody(userInfo);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Posts with no body and userId in the path. The result is whether the server answers 200,
        /// so any refusal or transport failure reads as not a member.
        /// </summary>
        public bool ValidateGroupMembership(Guid userId)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("User/" + userId.ToString() + "/ValidateGroupMembership", Method.POST);
                _restClient = new RestClient(this._apiUrl);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Same shape as SaveCompanyUser, but for the user record itself and under LoginToken
        /// instead of Token.
        /// </summary>
        public bool SaveUser(User userInfo)
        {
            if (LoginToken != null && userInfo != null)
            {
                // Build request
                var request = new RestRequest("User/SaveUser", Method.POST);
                _restClient = new RestClient(this._apiUrl);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddJsonBody(userInfo);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// The flag is sent as a query value through bool.ToString, so it reaches the server as
        /// True or False.
        /// </summary>
        public bool SaveMailNotifications(Guid UserId, bool SendMails)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest(String.Format("User/{0}/SaveUserMailNotification", UserId), Method.POST);
                _restClient = new RestClient(this._apiUrl);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddQueryParameter("sendNotifications", SendMails.ToString());

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Looks up a user by login in the path under LoginToken. Unlike the methods above, it
        /// reuses the shared client without rebuilding it, so a login or the URL constructor must
        /// already have pointed it at the API base.
        /// </summary>
        public User GetUserByLogin(string login)
        {

            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/" + login + "/getuserbylogin", Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<User>(response.Content);
                }
                else
                    return null;
            }
            else return null;
        }

        /// <summary>
        /// Returns the user list, or null when LoginToken is missing or the answer is not 200.
        /// </summary>
        public List<User> GetUserList()
        {

            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/getuserlist", Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<User>>(response.Content);
                }
                else
                    return null;
            }
            else return null;
        }

        /// <summary>
        /// Returns the users of companyId. An empty list stands for both a missing token and a
        /// failed call, so emptiness alone does not show the company has no users.
        /// </summary>
        public List<CompanyUser> GetCompanyUsers(Guid companyId)
        {

            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/" + companyId.ToString() + "/getcompanyusers", Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<CompanyUser>>(response.Content);
                }
                else
                    return new List<CompanyUser>();
            }
            else
                return new List<CompanyUser>();
        }

        /// <summary>
        /// Lists a company's flow profiles under the user token. As in GetCompanyUsers, failure and
        /// absence both give an empty list.
        /// </summary>
        public List<DTO.FlowProfile> GetCompanyFlows(Guid companyId)
        {

            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("Flow/" + companyId.ToString() + "/GetProfilesByCompanyId", Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<DTO.FlowProfile>>(response.Content);
                }
                else
                    return new List<DTO.FlowProfile>();
            }
            else
                return new List<DTO.FlowProfile>();
        }

        /// <summary>
        /// Fetches one flow profile by id under the company token; null on a missing token or a
        /// non-200 answer.
        /// </summary>
        public DTO.FlowProfile GetFlowProfile(Guid id)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Flow/" + id.ToString() + "/GetProfile", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<DTO.FlowProfile>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Reads mileage settings under LoginToken. Any failure returns a freshly constructed
        /// MileageSettingsInfo, so callers cannot tell a failure from settings that hold the
        /// constructor's values.
        /// </summary>
        public MileageSettingsInfo GetMileageSettings()
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/GetMilageSettings", Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<MileageSettingsInfo>(response.Content);
                }
                else
                    return new MileageSettingsInfo();
            }
            else
                return new MileageSettingsInfo();
        }

        /// <summary>
        /// Posts the settings as a JSON body and reports success by status code only.
        /// </summary>
        public bool SetMileageSettings(MileageSettingsInfo settings)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/SetMilageSettings", Method.POST);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddJsonBody(settings);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Triggers the flow for all of a user's documents with a GET. The login is concatenated
        /// into the path as given, so a slash inside it would add a path segment.
        /// </summary>
        public bool FlowAllUsersDocuments(string userLogin)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Document/" + userLogin + "/FlowAllDocumentForUser", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// The id list is serialized with Newtonsoft.Json and set as the raw request body, unlike
        /// AddJsonBody, which hands the object to RestSharp's serializer. An empty list still posts
        /// [].
        /// </summary>
        public bool FlowUserDocuments(string userLogin, List<Guid> items)
        {
            if (Token != null)
            {
                string body = JsonConvert.SerializeObject(items);
                // Build request
                var request = new RestRequest("Document/" + userLogin + "/FlowDocumentsForUser", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.AddParameter("application/json; charset=utf8", body, ParameterType.RequestBody);
                request.RequestFormat = DataFormat.Json;
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Lists the users who are currently out of office for the selected company; null on a
        /// missing token or failure.
        /// </summary>
        public List<OoOUserListInfo> GetOutOfOfficeUsersInfo()
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("OutOfOffice/ActiveUsers_Get", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<OoOUserListInfo>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Reads one user's deputy configuration under the company token; null on a missing token
        /// or failure.
        /// </summary>
        public CompanyDeputyInfo GetDeputyInfo(Guid userId)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("OutOfOffice/" + userId.ToString() + "/GetDeputyInfo", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<CompanyDeputyInfo>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Saves a deputy configuration with the same raw-JSON body pattern as FlowUserDocuments;
        /// true only on 200.
        /// </summary>
        public bool DeputyInfo_Save(CompanyDeputyInfo info)
        {
            if (Token != null)
            {
                string body = JsonConvert.SerializeObject(info);
                // Build request
                var request = new RestRequest("OutOfOffice/DeputyInfo_Save", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.AddParameter("application/json; charset=utf8", body, ParameterType.RequestBody);
                request.RequestFormat = DataFormat.Json;
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Reads the caller's own out-of-office settings under LoginToken; the overload that takes
        /// a user id reads another user's.
        /// </summary>
        public OutOfOfficeInfo GetOutOfOfficeInfo()
        {

            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("OutOfOffice/GetAll", Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<OutOfOfficeInfo>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// userid goes as a query parameter to a separate endpoint; null on a missing token or
        /// failure.
        /// </summary>
        public OutOfOfficeInfo GetOutOfOfficeInfo(Guid UserId)
        {

            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("OutOfOffice/GetAllForUser", Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddQueryParameter("userid", UserId.ToString());

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<OutOfOfficeInfo>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Posts the caller's own out-of-office settings as raw JSON under LoginToken; status-only
        /// result.
        /// </summary>
        public bool OutOfOfficeInfo_Save(OutOfOfficeInfo info)
        {
            if (LoginToken != null)
            {
                string body = JsonConvert.SerializeObject(info);
                // Build request
                var request = new RestRequest("OutOfOffice/Save", Method.POST);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.AddParameter("application/json; charset=utf8", body, ParameterType.RequestBody);
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Saves settings for another user: the same JSON body, plus userid in the query string,
        /// which AddQueryParameter keeps in the URL even on a POST.
        /// </summary>
        public bool OutOfOfficeInfo_Save(OutOfOfficeInfo info, Guid UserId)
        {
            if (LoginToken != null)
            {
                string body = JsonConvert.SerializeObject(info);
                // Build request
                var request = new RestRequest("OutOfOffice/SaveForUser", Method.POST);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.AddParameter("application/json; charset=utf8", body, ParameterType.RequestBody);
                request.AddQueryParameter("userid", UserId.ToString());
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Calls the by-user-id endpoint. GetCompanyUser_ById below takes the same argument type
        /// but calls the by-id endpoint, so the two are not interchangeable.
        /// </summary>
        public CompanyUser GetCompanyUserByUserId(Guid id)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("User/" + id.ToString() + "/getcompanyuserbyuserid", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<CompanyUser>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;

        }

        /// <summary>
        /// Null when Token is missing or the server answers anything but 200.
        /// </summary>
        public CompanyUser GetCompanyUser_ById(Guid id)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("User/" + id.ToString() + "/getcompanyuserbyid", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<CompanyUser>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;

        }

        /// <summary>
        /// Lists the companies available under the user token; null on a missing token or failure.
        /// </summary>
        public List<CustomerInfo> GetCompanies()
        {

            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/GetCompanies", Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<CustomerInfo>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// GetCreditorReport, GetDocumentUsageReport and GetDocumentCaptureReport share one shape.
        /// The customer GUIDs go as a JSON array body. The period bounds go as query values in the
        /// invariant sortable "s" pattern, yyyy-MM-ddTHH:mm:ss, which carries no offset, so the
        /// DateTime kind is not transmitted.
        /// </summary>
        public List<DTO.Reports.ReportCreditorAnalysis> GetCreditorReport(List<Guid> customerGuids, DateTime startPeriod, DateTime endPeriod)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("Analytics/Report/GetCreditorAnalysis", Method.POST);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                request.AddJsonBody(customerGuids);
                request.AddQueryParameter("start_period", startPeriod.ToString("s"));
                request.AddQueryParameter("end_period", endPeriod.ToString("s"));

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<DTO.Reports.ReportCreditorAnalysis>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Same request shape as GetCreditorReport, against the document-usage report.
        /// </summary>
        public List<DTO.Reports.ReportDocumentUsage> GetDocumentUsageReport(List<Guid> customerGuids, DateTime startPeriod, DateTime endPeriod)
        {

            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("Analytics/Report/GetDocumentUsage", Method.POST);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                
                request.AddJsonBody(customerGuids);
                request.AddQueryParameter("start_period", startPeriod.ToString("s"));
                request.AddQueryParameter("end_period", endPeriod.ToString("s"));

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<DTO.Reports.ReportDocumentUsage>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Same request shape again, for the document-capture report.
        /// </summary>
        public List<DTO.Reports.ReportDocumentCapture> GetDocumentCaptureReport(List<Guid> customerGuids, DateTime startPeriod, DateTime endPeriod)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("Analytics/Report/GetDocumentCapture", Method.POST);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                request.AddJsonBody(customerGuids);
                request.AddQueryParameter("start_period", startPeriod.ToString("s"));
                request.AddQueryParameter("end_period", endPeriod.ToString("s"));

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<DTO.Reports.ReportDocumentCapture>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Lists another user's companies by userId under LoginToken; null on a missing token or
        /// failure.
        /// </summary>
        public List<CustomerInfo> GetUserCompanies(Guid userId)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/" + userId.ToString() + " /GetCompanies", Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<CustomerInfo>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Gets a list of all customer the user can impersonate.
        /// </summary>
        /// <returns></returns>
        public List<CustomerInfo> GetAdminCompanies()
        {
            // Runs under LoginToken, so it is available before any company is chosen, which is the
            // state ValidateImpersonationLogin works from; null on a missing token or failure.
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/GetAdminCompanies", Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<CustomerInfo>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Returns null, not an empty list, on a missing token or failure, so callers must check
        /// before iterating.
        /// </summary>
        public List<UserFolderCountAction> GetFolderCountActions()
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/GetFolderCountActions", Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<UserFolderCountAction>>(response.Content);
                }
            }
            return null;
        }

        /// <summary>
        /// serial is appended as the last path segment; null on a missing token or failure.
        /// </summary>
        public List<TreeMenuItem> GetCountableTreeMenuitems(string serial)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/GetCountableTreeMenuitems/" + serial, Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<TreeMenuItem>>(response.Content);
                }
            }
            return null;
        }

        /// <summary>
        /// Posts the list as a JSON body for one company serial; true only on 200.
        /// </summary>
        public bool CreateFolderCountAction(string serial, List<UserFolderCountAction> requestBody)
        {
            if (LoginToken != null)
            {

                // Build request
                var request = new RestRequest("User/CreateFolderCountAction/" + serial, Method.POST);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddJsonBody(requestBody);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Posts the same kind of list for every company of the user and returns the server's
        /// boolean list unchanged, or null on a missing token or failure.
        /// </summary>
        public List<bool> CreateFolderCountActionForAllCompanies(List<UserFolderCountAction> requestBody)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/CreateFolderCountActionForAllCompanies", Method.POST);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddJsonBody(requestBody);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<bool>>(response.Content);
                }
            }
            return null;
        }

        public List<DocumentCount> GetDocumentCountsForUser()
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/GetAllDocumentCount", Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<DocumentCount>>(response.Content);
                }
            }
            return null;
        }

        /// <summary>
        /// String.Format writes companyId into the path in the GUID's default hyphenated form.
        /// </summary>
        public List<DocumentCount> GetDocumentCountsForCompany(Guid companyId)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest(String.Format("User/GetDocumentCounts/{0}", companyId), Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<DocumentCount>>(response.Content);
                }
            }
            return null;
        }

        /// <summary>
        /// The view name comes before the endpoint segment and the serial after it.
        /// </summary>
        public DocumentCount GetDocumentCount(string ViewName, string serial)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/" + ViewName + "/GetDocumentCount/" + serial, Method.GET);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<DocumentCount>(response.Content);
                }
            }
            return null;
        }

        /// <summary>
        /// Group list under the company token; an empty list rather than null on every failure
        /// path.
        /// </summary>
        public List<UserGroup> UserGroups_Get()
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("User/UserGroups_Get", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<UserGroup>>(response.Content);
                }
                else
                    return new List<UserGroup>();
            }
            else
                return new List<UserGroup>();
        }

        /// <summary>
        /// Token is read without a null check, so a company login must come first. The status
        /// carries the whole answer: 200 means yes, and anything else, including a transport
        /// failure, means no; the body is ignored.
        /// </summary>
        public bool UserUseSelectivAccounting()
        {
            // Build request
            var request = new RestRequest("User/UseSelectivAccounting", Method.GET);
            request.AddHeader("Authorization", "Bearer " + Token.access_token);
            request.AddHeader("Content-Type", "application/json");

            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Same status-only answer as UserUseSelectivAccounting, but under LoginToken, which must
        /// be set.
        /// </summary>
        public bool UserHasMilage()
        {
            // Build request
            var request = new RestRequest("User/UserHasMilage", Method.GET);
            request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
            request.AddHeader("Content-Type", "application/json");

            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Status-only check under LoginToken; the overload that takes an email asks about another
        /// login without any token.
        /// </summary>
        public bool UsesAdLogin()
        {
            // Build request
            var request = new RestRequest("User/UsesAdLogin", Method.GET);
            request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
            request.AddHeader("Content-Type", "application/json");

            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Status-only check under LoginToken, which must be set; 200 means two-factor login
        /// applies.
        /// </summary>
        public bool UsesTwoFactor()
        {
            // Build request
            var request = new RestRequest("User/UsesTwoFactor", Method.GET);
            request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
            request.AddHeader("Content-Type", "application/json");

            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Sends no Authorization header, so this can run before login as long as the shared client
        /// exists; the email sits in the path as given.
        /// </summary>
        public bool UsesAdLogin(string email)
        {
            // Build request
            var request = new RestRequest("User/" + email + "/UsesAdLogin", Method.GET);
            request.AddHeader("Content-Type", "application/json");

            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Returns false at once without Token; otherwise groupId goes as a query value and a 200
        /// means membership.
        /// </summary>
        public bool UserIsMemberOfGroup(Guid groupId)
        {
            if (Token == null)
                return false;

            // Build request
            var request = new RestRequest("User/IsMemberOfGroup", Method.GET);

            request.AddHeader("Content-Type", "application/json");
            request.AddHeader("Authorization", "Bearer " + Token.access_token);
            request.AddQueryParameter("groupId", groupId.ToString());

            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Lists stored expenses for the company; an empty list on a missing token or failure.
        /// </summary>
        public List<ExpenseInfo> GetExpenses()
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("cloudstorage/getlist", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<ExpenseInfo>>(response.Content);
                }
                else
                    return new List<ExpenseInfo>();
            }
            else
                return new List<ExpenseInfo>();

        }

        /// <summary>
        /// Same as GetExpenses, for expenses already transferred.
        /// </summary>
        public List<ExpenseInfo> GetAllTransferedExpenses()
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("cloudstorage/GetAllTransfered", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<ExpenseInfo>>(response.Content);
                }
                else
                    return new List<ExpenseInfo>();
            }
            else
                return new List<ExpenseInfo>();

        }

        /// <summary>
        /// fromDate is optional. Without it the parameter is left out entirely; with it, the value
        /// is formatted with the custom pattern yyyy-MM-dd HH:mm:ss, which uses a space where the
        /// report methods' "s" pattern has a T.
        /// </summary>
        public List<CreditorInfo> GetCreditors(DateTime? fromDate = null)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Creditor/GetCreditors", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                if (fromDate.HasValue)
                    request.AddQueryParameter("fromDate", fromDate.Value.ToString("yyyy-MM-dd HH:mm:ss"));

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<CreditorInfo>>(response.Content);
                }
                else
                    return new List<CreditorInfo>();
            }
            else
                return new List<CreditorInfo>();

        }

        /// <summary>
        /// Key is sent through AddQueryParameter, which URL-encodes it; null on a missing token or
        /// failure.
        /// </summary>
        public CreditorInfo GetCreditorByKey(string key)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Creditor/GetByKey", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddQueryParameter("Key", key);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<CreditorInfo>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// This method searches for a creditor by name.
        /// </summary>
        /// <param name="name"></param>
        /// <returns></returns>
        public CreditorInfo GetCreditorByName(string name)
        {

            // Looks up one creditor with Name as a query value; null on a missing token or a
            // non-200 answer.
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Creditor/GetByName", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddQueryParameter("Name", name);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<CreditorInfo>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Same lookup by Number.
        /// </summary>
        public CreditorInfo GetCreditorByNumber(string number)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Creditor/GetByNumber", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddQueryParameter("Number", number);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<CreditorInfo>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Same lookup by id; a missing token and a failed call both fall through to the single
        /// null return.
        /// </summary>
        public CreditorInfo GetCreditorById(Guid id)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Creditor/GetById", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddQueryParameter("id", id.ToString());

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<CreditorInfo>(response.Content);
                }
            }
            return null;
        }

        /// <summary>
        /// POST with the id in the path and no body; only a 200 counts as deleted.
        /// </summary>
        public bool DeleteCreditor(Guid id)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest(String.Format("Creditor/Delete/{0}", id), Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// The value is concatenated into the resource as a query string rather than added through
        /// AddQueryParameter. Any failure returns a new empty assessment instead of null, so
        /// callers always receive an object.
        /// </summary>
        public RisikaAssessment GetRisikaAssessment(string CVR)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Creditor/GetRisikaAssessment?CVR=" + CVR, Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<RisikaAssessment>(response.Content);
                }
                else
                    return new RisikaAssessment();
            }
            else
                return new RisikaAssessment();
        }

        /// <summary>
        /// ownerCheck travels in the query string as True or False; null on a missing token or
        /// failure.
        /// </summary>
        public ExpenseInfo GetExpense(Guid id, bool ownerCheck)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("expense/" + id, Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddQueryParameter("ownerCheck", ownerCheck.ToString());

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<ExpenseInfo>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;

        }

        //Attach a file to a document
        public bool AttachFileToDocument(Guid documentId, byte[] fileData, string fileName)
        {

            // Uploads the bytes as a multipart form file under the field name fileData, with a
            // fixed content type whatever the file name's extension. On 200 the body is parsed as
            // a JSON list of strings before true is returned, so a 200 whose body is not such a
            // list makes the exception leave the method; the list itself is discarded.
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Document/" + documentId.ToString() + "/AttachFile", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddFileBytes("fileData", fileData, fileName, "application/png");
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string content = response.Content;
                    List<string> rq = JsonConvert.DeserializeObject<List<string>>(content);
                    return true;
                }
                else
                    return false;
            }
            else
                return false;

        }

        /// <summary>
        /// All three ids go as query values on a POST with no body; true only on 200.
        /// </summary>
        public bool MatchInvoiceLine(Guid userId, Guid itemId, Guid lineId)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Travel/MatchInvoiceLine", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddQueryParameter("itemId", itemId.ToString());
                request.AddQueryParameter("lineId", lineId.ToString());
                request.AddQueryParameter("userId", userId.ToString());

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Asks whether a document line has an attached file. The JSON boolean body is the answer,
        /// and false also covers a missing token and failure.
        /// </summary>
        public bool GetDocumentHasLineFile(Guid id, Guid lineId)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("document/" + id.ToString() + "/HasLineFile", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddQueryParameter("lineId", lineId.ToString());
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<bool>(response.Content);
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Returns the id of the file attached to a line. Guid.Empty stands for no file, a missing
        /// token or a failed call, so callers test against Guid.Empty.
        /// </summary>
        public Guid GetDocumentLineFile(Guid id, Guid lineId)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("document/" + id.ToString() + "/GetDocumentLineFile", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddQueryParameter("lineId", lineId.ToString());
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string content = response.Content;
                    DocumentFile rq = JsonConvert.DeserializeObject<DocumentFile>(content);
                    if (rq != null)
                        return rq.Id;
                    else
                        return Guid.Empty;
                }
                else
                    return Guid.Empty;
            }
            else
                return Guid.Empty;
        }

        //Attach a file to a document line
        public bool AttachFileToLine(Guid documentId, byte[] fileData, string fileName, Guid lineId)
        {

            // Same upload as AttachFileToDocument, with lineId added as a query value that selects
            // the line.
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Document/" + documentId.ToString() + "/AttachFileToLine", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddQueryParameter("lineId", lineId.ToString());
                request.AddFileBytes("fileData", fileData, fileName, "application/png");
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string content = response.Content;
                    List<string> rq = JsonConvert.DeserializeObject<List<string>>(content);
                    return true;
                }
                else
                    return false;
            }
            else
                return false;

        }

        //Upload a new document file
        public bool UploadNewDocumentFile(byte[] fileData, string fileName)
        {

            // Uploads a new file without a document id; only the status decides the result and the
            // body is not read.
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Document/UploadDocumentFile", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddFileBytes("fileData", fileData, fileName, "application/png");
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;

        }

        /// <summary>
        /// The returned string encodes the outcome: a fixed success marker on 200, the raw response
        /// body for any other status, and a different fixed marker when Token is missing, so
        /// callers compare against the markers. The file goes with the generic octet-stream content
        /// type.
        /// </summary>
        public string PleoUploadFile(byte[] fileData, string fileName)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Pleo/UploadFile", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddFileBytes("fileData", fileData, fileName, "application/octet-stream");
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return "PLEO_UPLOAD_SUCCESS";
                }
                else
                    return response.Content;
            }
            else
                return "NOAPICONNECTION";
        }


        /// <summary>
        /// Links a stored expense to an invoice line through query values on a POST; only the
        /// status decides the result.
        /// </summary>
        public bool AttachExpenseToInvoiceLine(Guid id, Guid itemId, Guid lineId)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("cloudstorage/" + id.ToString() + "/attachtoinvoiceline", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddQueryParameter("itemId", itemId.ToString());
                request.AddQueryParameter("lineId", lineId.ToString());

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string content = response.Content;
                    return true;
                }
                else
                    return false;
            }
            else
                return false;

        }

        public ExpenseInfo AttachExpenseToInvoice(Guid id, Guid itemId)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("cloudstorage/" + id.ToString() + "/attachtoinvoice", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddQueryParameter("itemId", itemId.ToString());
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string content = response.Content;
                    return null;
                }
                else
                    return null;
            }
            else
                return null;

        }

        /// <summary>
        /// Null on a missing token or failure. A dimension name from this list is what the item and
        /// update methods take as their path segment.
        /// </summary>
        public List<TravelDimension> GetTravelDimensions()
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("travel/GetDimensions", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<TravelDimension>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// dimensionName is concatenated into the path as given; null on a missing token or
        /// failure.
        /// </summary>
        public List<TravelDimensionItem> GetTravelDimensionItems(string dimensionName)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("travel/" + dimensionName + "/GetDimensionItems", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<TravelDimensionItem>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Works with or without a session. With Token set it reuses the shared client. Otherwise
        /// it builds a temporary client from apiUrl, with "api" appended after exactly one slash,
        /// so "srv" becomes "srv/api". The temporary client does not replace the shared one, and
        /// the request carries no Authorization header.
        /// </summary>
        public List<ServerDatabaseInfo> GetDatabases(string serial, string apiUrl)
        {
            // Build request
            RestRequest request;
            RestClient client;

            if (Token != null)
            {
                request = new RestRequest("Customer/" + serial + "/GetDatabases", Method.GET);
                client = _restClient;
            }
            else
            {
                // apiUrl is a local copy of the argument, so these edits do not reach the caller
                // or ApiUrl.
                if (!apiUrl.EndsWith("/"))
                    apiUrl += "/";
                apiUrl += "api";
                client = new RestClient(apiUrl);
                System.Net.ServicePointManager.DefaultConnectionLimit = 100;
                System.Net.ServicePointManager.UseNagleAlgorithm = false;
                request = new RestRequest("Customer/" + serial + "/GetDatabases", Method.GET);
            }

            var response = client.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return JsonConvert.DeserializeObject<List<ServerDatabaseInfo>>(response.Content);
            }
            else
                return null;
        }

        /// <summary>
        /// Same choice between the shared client and a temporary one as GetDatabases; returns one
        /// ServerInfo or null.
        /// </summary>
        public ServerInfo GetDatabase(string serial, string apiUrl)
        {
            // Build request
            RestRequest request;
            RestClient client;

            if (Token != null)
            {
                request = new RestRequest("Customer/" + serial + "/GetDatabase", Method.GET);
                client = _restClient;
            }
            else
            {
                if (!apiUrl.EndsWith("/"))
                    apiUrl += "/";
                apiUrl += "api";
                client = new RestClient(apiUrl);
                System.Net.ServicePointManager.DefaultConnectionLimit = 100;
                System.Net.ServicePointManager.UseNagleAlgorithm = false;
                request = new RestRequest("Customer/" + serial + "/GetDatabase", Method.GET);
            }


            var response = client.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return JsonConvert.DeserializeObject<ServerInfo>(response.Content);
            }
            else
                return null;
        }

        /// <summary>
        /// Same client choice as GetDatabases. The key is a path segment and the value comes back
        /// as a JSON string; failure gives an empty string, not null.
        /// </summary>
        public string GetConfigurationKeyValue(string key, string apiUrl)
        {
            // Build request
            RestRequest request;
            RestClient client;

            if (Token != null)
            {
                request = new RestRequest("Customer/" + key + "/GetConfigurationKeyValue", Method.GET);
                client = _restClient;
            }
            else
            {
                if (!apiUrl.EndsWith("/"))
                    apiUrl += "/";
                apiUrl += "api";
                client = new RestClient(apiUrl);
                System.Net.ServicePointManager.DefaultConnectionLimit = 100;
                System.Net.ServicePointManager.UseNagleAlgorithm = false;
                request = new RestRequest("Customer/" + key + "/GetConfigurationKeyValue", Method.GET);
            }

            var response = client.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return JsonConvert.DeserializeObject<string>(response.Content);
            }
            else
                return "";
        }

        /// <summary>
        /// Builds its own client from the ApiUrl property on each call, leaving the shared client
        /// untouched, and uses LoginToken. Null means no token or a non-200 answer. No method is
        /// given, so RestSharp's default GET is used.
        /// </summary>
        public string GetInvoiceConfigurationValueByKey(string key)
        {
            if (LoginToken == null)
                return null;

            RestClient client = new RestClient(ApiUrl);
            System.Net.ServicePointManager.DefaultConnectionLimit = 100;
            System.Net.ServicePointManager.UseNagleAlgorithm = false;

            var request = new RestRequest("Configuration/" + key);
            request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

            var response = client.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return JsonConvert.DeserializeObject<string>(response.Content);
            }
            else
                return null;
        }

        /// <summary>
        /// Same as GetInvoiceConfigurationValueByKey, with the serial appended after the key in the
        /// path.
        /// </summary>
        public string GetInvoiceConfigurationValueBySerialAndKey(string serial, string key)
        {
            if (LoginToken == null)
                return null;

            RestClient client = new RestClient(ApiUrl);
            System.Net.ServicePointManager.DefaultConnectionLimit = 100;
            System.Net.ServicePointManager.UseNagleAlgorithm = false;

            var request = new RestRequest("Configuration/" + key + "/" + serial);
            request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

            var response = client.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return JsonConvert.DeserializeObject<string>(response.Content);
            }
            else
                return null;
        }

        /// <summary>
        /// Reads one setting through a fresh client on ApiUrl under the company token. The column
        /// id, group id and key name fill the three placeholders in that order.
        /// </summary>
        public string GetAccountingSelectiveSettingByKey(System.Guid ListColumnId, System.Guid GroupId, string KeyName)
        {
            if (Token == null)
                return null;

            // Build request
            var request = new RestRequest(String.Format("CustomList/AccountingSelective/{0}/Setting/{1}/Get/{2}", ListColumnId, GroupId, KeyName), Method.GET);
            var client = new RestClient(ApiUrl);
            
            System.Net.ServicePointManager.DefaultConnectionLimit = 100;
            System.Net.ServicePointManager.UseNagleAlgorithm = false;

            request.AddHeader("Authorization", "Bearer " + Token.access_token);
            var response = client.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return JsonConvert.DeserializeObject<string>(response.Content);
            }
            else
                return null;
        }

        /// <summary>
        /// Writes a setting: KeyValue goes URL-encoded in the query string of a POST with no body.
        /// Returns the server's JSON string reply, or null on failure or a missing token.
        /// </summary>
        public string SetAccountingSelectiveSettingByKey(System.Guid ListColumnId, System.Guid GroupId, string KeyName, string KeyValue)
        {
            if (Token == null)
                return null;

            // Build request
            var request = new RestRequest(String.Format("CustomList/AccountingSelective/{0}/Setting/{1}/Set/{2}", ListColumnId, GroupId, KeyName), Method.POST);
            var client = new RestClient(ApiUrl);
            System.Net.ServicePointManager.DefaultConnectionLimit = 100;
            System.Net.ServicePointManager.UseNagleAlgorithm = false;

            request.AddHeader("Authorization", "Bearer " + Token.access_token);

            request.AddQueryParameter("KeyValue", KeyValue);

            var response = client.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return JsonConvert.DeserializeObject<string>(response.Content);
            }
            else
                return null;
        }

        /// <summary>
        /// Both flags go as True or False query values on a POST with no body.
        /// </summary>
        public bool UpdateTravelDimension(string dimensionName, bool activeInTravel, bool required)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("travel/" + dimensionName + "/DimensionUpdate", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddQueryParameter("activeInTravel", activeInTravel.ToString());
                request.AddQueryParameter("required", required.ToString());

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Replaces a dimension's items by posting the list as raw JSON under the company token;
        /// status-only result.
        /// </summary>
        public bool UpdateTravelDimensionItems(string dimensionName, List<TravelDimensionItem> items)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("travel/" + dimensionName + "/DimensionItemsUpdate", Method.POST);
                var requestBody = JsonConvert.SerializeObject(items);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.AddParameter("application/json; charset=utf8", requestBody, ParameterType.RequestBody);
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Runs a stored procedure on the server. The name and the ArrayList of parameters are
        /// wrapped in DbExecuteInfo and posted as JSON, and the server replies with a DataSet
        /// serialized as XML. A missing token or a non-200 answer gives an empty DataSet named
        /// EMPTY, which callers can detect through DataSetName; an XML body that cannot be read
        /// makes the exception from DeserializeXML leave the method.
        /// </summary>
        public DataSet ExecuteSP(string spName, System.Collections.ArrayList parameters)
        {
            if (Token != null)
            {
                DbExecuteInfo executeInfo = new DbExecuteInfo();
                executeInfo.SpName = spName;
                executeInfo.Parameters = parameters;

                // Build request
                var request = new RestRequest("Document/ExecuteDB", Method.POST);
                var requestBody = JsonConvert.SerializeObject(executeInfo);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");
                // Accept asks for XML because the result is read back with XmlSerializer, not
                // Json.NET.
                request.AddHeader("Accept", "application/xml");
                request.AddParameter("application/json; charset=utf8", requestBody, ParameterType.RequestBody);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    // A .NET Core server writes type references against System.Private.CoreLib,
                    // which a .NET Framework client cannot load. Mapping them to mscorlib lets the
                    // column types resolve during deserialization.
                    return DeserializeXML(response.Content.Replace("System.Private.CoreLib", "mscorlib"));
                }
                else
                    return new DataSet("EMPTY");
            }
            else
                return new DataSet("EMPTY");
        }

        /// <summary>
        /// Returns the update URL, choosing the client the same way as GetDatabases. The
        /// Authorization header is added only when Token is set; a non-200 answer gives an empty
        /// string.
        /// </summary>
        public string GetUpdateUrl(string apiUrl)
        {
            // Build request
            RestRequest request;
            RestClient client;

            if (Token != null)
            {
                client = _restClient;
            }
            else
            {
                if (!apiUrl.EndsWith("/"))
                    apiUrl += "/";
                apiUrl += "api";
                client = new RestClient(apiUrl);
                System.Net.ServicePointManager.DefaultConnectionLimit = 100;
                System.Net.ServicePointManager.UseNagleAlgorithm = false;
            }

            // Build request
            request = new RestRequest("Customer/GetUpdateUrl");

            if (Token != null)
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

            request.AddHeader("Connection", "keep-alive");
            request.AddHeader("Content-Type", "application/json");
            request.AddHeader("Accept", "application/json");

            var response = client.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                string result = JsonConvert.DeserializeObject<string>(response.Content);
                return result.ToString();
            }
            else
                return "";
        }

        /// <summary>
        /// Same stored-procedure call as ExecuteSP against a server-level endpoint, usable without
        /// a session through the temporary-client path. The ApiUrl parameter hides the ApiUrl
        /// property inside this method, so the URL edits change only the local argument. Every
        /// exception inside the try, from building the request to parsing the XML, becomes the
        /// EMPTY DataSet.
        /// </summary>
        public DataSet ExecuteServerSP(string spName, System.Collections.ArrayList parameters, string ApiUrl)
        {
            // Build request
            RestRequest request;
            var requestBody = "";
            RestClient client;

            if (Token != null)
            {
                client = _restClient;
            }
            else
            {
                if (!ApiUrl.EndsWith("/"))
                    ApiUrl += "/";
                ApiUrl += "api";
                client = new RestClient(ApiUrl);
                System.Net.ServicePointManager.DefaultConnectionLimit = 100;
                System.Net.ServicePointManager.UseNagleAlgorithm = false;
            }

            try
            {
                DbExecuteInfo executeInfo = new DbExecuteInfo();
                executeInfo.SpName = spName;
                executeInfo.Parameters = parameters;

                // Build request
                request = new RestRequest("Document/ExecuteServerDB", Method.POST);
                requestBody = JsonConvert.SerializeObject(executeInfo);

                if (Token != null)
                    request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");
                request.AddHeader("Accept", "application/xml");
                request.AddParameter("application/json; charset=utf8", requestBody, ParameterType.RequestBody);

                var response = client.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return DeserializeXML(response.Content.Replace("System.Private.CoreLib", "mscorlib"));
                }
                else
                    return new DataSet("EMPTY");
            }
            catch (Exception ex)
            {
                return new DataSet("EMPTY");
            }
        }

        /// <summary>
        /// Variant of ExecuteSP that sends SqlParameter objects. SerializeInfo turns the request
        /// into XML, which is posted to the same ExecuteDB endpoint, and the reply is read as
        /// DataSet XML without the assembly-name mapping that ExecuteSP applies.
        /// </summary>
        public DataSet ExecuteSP1(string spName, System.Data.SqlClient.SqlParameter[] parameters)
        {

            if (Token != null)
            {
                DbExecuteInfoV2 executeInfo = new DbExecuteInfoV2();
                executeInfo.SpName = spName;
                executeInfo.Parameters = parameters;

                // Build request
                var request = new RestRequest("Document/ExecuteDB", Method.POST);
                var requestBody = SerializeInfo(executeInfo);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Connection", "keep-alive");

                request.AddParameter("application/xml; charset=utf8", requestBody, ParameterType.RequestBody);
                request.RequestFormat = DataFormat.Xml;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return DeserializeXML(response.Content);
                }
                else
                    return new DataSet("EMPTY");
            }
            else
                return new DataSet("EMPTY");


        }

        /// <summary>
        /// Serializes with XmlSerializer into a StringWriter, so the result is the XML text with
        /// its declaration; the overload below does the same for DbExecuteInfo.
        /// </summary>
        private string SerializeInfo(DbExecuteInfoV2 executeInfo)
        {
            using (var writer = new StringWriter())
            {
                var serializer = new XmlSerializer(typeof(DbExecuteInfoV2));
                serializer.Serialize(writer, executeInfo);
                return writer.ToString();
            }
        }

        private string SerializeInfo(DbExecuteInfo executeInfo)
        {
            using (var writer = new StringWriter())
            {
                var serializer = new XmlSerializer(typeof(DbExecuteInfo));
                serializer.Serialize(writer, executeInfo);
                return writer.ToString();
            }
        }

        /// <summary>
        /// Reads a DataSet from XML text with XmlSerializer; XmlSerializer reports malformed XML
        /// with an InvalidOperationException, which reaches the caller.
        /// </summary>
        private DataSet DeserializeXML(string content)
        {
            XmlSerializer ser = new XmlSerializer(typeof(DataSet));
            using (TextReader reader = new StringReader(content))
            {
                return (DataSet)ser.Deserialize(reader);
            }
        }

        /// <summary>
        /// Posts column settings as raw JSON under the company token; true only on 200.
        /// </summary>
        public bool SaveColumnSettings(List<EditColumnProperty> colSettings)
        {

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Document/SaveUserColumnSettings", Method.POST);
                var requestBody = JsonConvert.SerializeObject(colSettings);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");
                request.AddParameter("application/json; charset=utf8", requestBody, ParameterType.RequestBody);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Downloads a document's file. The body is parsed as DocumentFileInfo JSON, where Json.NET
        /// reads the byte array from a base64 string, and FileData is returned. Null covers a
        /// missing token, a non-200 answer and a body that deserializes to null.
        /// </summary>
        public byte[] GetDocumentFileData(Guid id)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Document/" + id.ToString() + "/GetDocumentFile", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddHeader("Connection", "keep-alive");
                request.RequestFormat = DataFormat.Xml;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string content = response.Content;
                    DocumentFileInfo docInfo = JsonConvert.DeserializeObject<DocumentFileInfo>(response.Content);
                    
                    if (docInfo != null)
                        return docInfo.FileData;
                    else
                        return null;
                }
                else
                    return null;
            }
            else
                return null;

        }

        /// <summary>
        /// Changes the caller's password under LoginToken. Both passwords go as query values on a
        /// POST, and success is judged by status alone. The shared client is rebuilt on the API
        /// base first, as in the user-administration methods that follow.
        /// </summary>
        public bool ChangePassword(string oldPassword, string newPassword)
        {
            if (LoginToken != null)
            {
                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest("user/setpassword", Method.POST);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                request.AddQueryParameter("oldPassword", oldPassword);
                request.AddQueryParameter("newPassword", newPassword);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string rq = response.Content;
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Removes a user from one company: the user id is in the path and the company id is a
        /// query value; status-only result.
        /// </summary>
        public bool RemoveUserFromCompany(Guid userId, Guid companyId)
        {
            if (LoginToken != null)
            {
                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest(String.Format("User/{0}/RemoveUser", userId), Method.POST);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                request.AddQueryParameter("companyId", companyId.ToString());

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string rq = response.Content;
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// This overload also posts a RemoveUserFromCompanyRequest body, and it targets the
        /// separate remove-and-replace endpoint, so the extra argument changes the endpoint as well
        /// as the payload.
        /// </summary>
        public bool RemoveUserFromCompany(Guid userId, Guid companyId, RemoveUserFromCompanyRequest requestBody)
        {
            if (LoginToken != null)
            {
                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest(String.Format("User/{0}/RemoveAndReplaceUser", userId), Method.POST);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                request.AddQueryParameter("companyId", companyId.ToString());
                request.AddJsonBody(requestBody);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string rq = response.Content;
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Removes a user from all admin companys if his admin permission is lower than the
        /// admin permission of the user making the request.
        /// </summary>
        /// <param name="userId"></param>
        /// <returns></returns>
        public bool RemoveUserFromAdminCompanies(Guid userId)
        {
            // POST with only the user id in the path; true only on 200.
            if (LoginToken != null)
            {
                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest(String.Format("User/{0}/RemoveUserFromAll", userId), Method.POST);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }



        /// <summary>
        /// Used to perform validation before removing a user from any companies he may belong to
        /// </summary>
        /// <param name="CompanyId"></param>
        /// <param name="UserId"></param>
        /// <returns></returns>
        public PrepareRemovalCheck PrepareRemoval(Guid CompanyId, Guid UserId)
        {

            // Returns the server's removal check for one company. A missing token or failed call
            // returns a freshly constructed check object, so a failure yields default values
            // rather than null.
            if (LoginToken != null)
            {
                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest(String.Format("User/{0}/PrepareUserRemoval", UserId), Method.POST);

                request.AddQueryParameter("companyId", CompanyId.ToString());

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return JsonConvert.DeserializeObject<PrepareRemovalCheck>(response.Content);
                else
                    return new PrepareRemovalCheck();
            }
            else
                return new PrepareRemovalCheck();
        }

        /// <summary>
        /// Used to perform validation before removing a user from any admin-companies he may belong to
        /// </summary>
        /// <param name="UserId"></param>
        /// <returns></returns>
        public List<PrepareRemovalCheck> PrepareRemovalForAll(Guid UserId)
        {

            // List form of PrepareRemoval across all admin companies; failure yields an empty
            // list.
            if (LoginToken != null)
            {
                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest(String.Format("User/{0}/PrepareUserRemovalForAll", UserId), Method.POST);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return JsonConvert.DeserializeObject<List<PrepareRemovalCheck>>(response.Content);
                else
                    return new List<PrepareRemovalCheck>();
            }
            else
                return new List<PrepareRemovalCheck>();
        }




        /// <summary>
        /// Posts the new user as a JSON body to the create-user endpoint; status-only result.
        /// </summary>
        public bool AddUserToCompany(CreateUserDTO createUser)
        {
            if (LoginToken != null)
            {

                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest(String.Format("User/CreateUser"), Method.POST);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddJsonBody(createUser);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string rq = response.Content;
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Adds a creation template for companyId, with the template as the JSON body; status-only
        /// result.
        /// </summary>
        public bool CreateUserTemplate(Guid companyId, User_Create_Template_DTO template)
        {
            if (LoginToken != null)
            {
                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest(String.Format("UserCreateTemplate/{0}/Add", companyId), Method.POST);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddJsonBody(template);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string rq = response.Content;
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Sends exactly the same request as AddUserToCompany, to the same create-user endpoint.
        /// </summary>
        public bool CreateUserTemplate(CreateUserDTO newUser)
        {
            if (LoginToken != null)
            {

                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest(String.Format("User/CreateUser"), Method.POST);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddJsonBody(newUser);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string rq = response.Content;
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Deletes a template by posting the whole template as the body, with the company id in the
        /// path.
        /// </summary>
        public bool DeleteUserTemplate(Guid companyId, User_Create_Template_DTO template)
        {
            if (LoginToken != null)
            {
                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest(String.Format("UserCreateTemplate/{0}/Delete", companyId), Method.POST);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddJsonBody(template);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string rq = response.Content;
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Null on a missing token or failure.
        /// </summary>
        public List<User_Create_Template_DTO> ListAllUserTemplates()
        {
            if (LoginToken != null)
            {
                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest(String.Format("UserCreateTemplate/listAll"), Method.GET);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<User_Create_Template_DTO>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Template list for one company; null on a missing token or failure.
        /// </summary>
        public List<User_Create_Template_DTO> ListAllUserTemplateForCompany(Guid companyId)
        {
            if (LoginToken != null)
            {
                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest(String.Format("UserCreateTemplate/{0}/ListByCompany", companyId), Method.GET);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<User_Create_Template_DTO>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// A company's groups as returned by the template endpoints; null on a missing token or
        /// failure.
        /// </summary>
        public List<UserGroup> GetCompanyGroups(Guid companyId)
        {
            if (LoginToken != null)
            {
                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest(String.Format("UserCreateTemplate/{0}/Groups", companyId), Method.GET);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<UserGroup>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// The path carries templateId first and companyId second, following the order of the
        /// format arguments rather than the parameter order.
        /// </summary>
        public List<UserGroup> GetTemplateGroups(Guid companyId, Guid templateId)
        {
            if (LoginToken != null)
            {
                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest(String.Format("UserCreateTemplate/{0}/{1}/TemplateGroups", templateId, companyId), Method.GET);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<UserGroup>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Sets another user's password under the company token, with both values as query
        /// parameters; status-only result.
        /// </summary>
        public bool ChangeUserPassword(string userName, string newPassword)
        {
            if (Token != null)
            {
                _restClient = new RestClient(this._apiUrl);
                var request = new RestRequest("user/setuserpassword", Method.POST);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddQueryParameter("userName", userName);
                request.AddQueryParameter("newPassword", newPassword);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string rq = response.Content;
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Checks if webapi ping is successful
        /// </summary>
        /// <param name="apiUrl"></param>
        /// <returns></returns>

        public bool ping(string apiUrl)
        {
            // Normalizes apiUrl to end in "/api/": a trailing slash is added, then "api/" unless
            // "/api/" already appears in any letter case. So "srv" becomes "srv/api/", and
            // "srv/API" becomes "srv/API/". The shared client is reused only when its base URL
            // string equals the normalized one exactly; otherwise a temporary client is used and
            // the shared one is left alone. No token is needed, and only a 200 counts as
            // reachable.
            if (!apiUrl.EndsWith("/"))
                apiUrl += "/";
            if (!(apiUrl.ToLower().Contains("/api/")))
                apiUrl += "api/";

            // Build request
            RestClient client;
            if (_restClient == null)
            {
                client = new RestClient(apiUrl);
                System.Net.ServicePointManager.DefaultConnectionLimit = 100;
                System.Net.ServicePointManager.UseNagleAlgorithm = false;
            }
            else
            {
                if (_restClient.BaseUrl.ToString() != apiUrl)
                    client = new RestClient(apiUrl);
                else
                    client = _restClient;
            }

            var request = new RestRequest("user/ping", Method.GET);
            request.AddHeader("Connection", "keep-alive");

            var response = client.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
                return true;
            else
                return false;
        }

        /// <summary>
        /// Asks the server to send the new-user notification for userId; the request posts no body
        /// and only a 200 counts.
        /// </summary>
        public bool SendCreateUserNotification(string userId)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("user/" + userId + "/SendCreateUserNotification", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Checks a candidate password, sent as a JSON string body, so abc goes out as "abc" with
        /// quotes. A 200 means valid. Otherwise the body is read as a ValidationResult; if that
        /// parse throws, the exception message becomes the only validation message. Without
        /// LoginToken the result is invalid with no messages.
        /// </summary>
        public ValidationResult ValidatePasswordComplexity(string password)
        {
            if (LoginToken != null)
            {

                // Build request
                var request = new RestRequest("user/ValidatePasswordComplexity", Method.POST);
                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddHeader("Content-Type", "application/json");

                request.AddParameter("application/json;", JsonConvert.SerializeObject(password), ParameterType.RequestBody);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return new ValidationResult() { IsValid = true };
                else
                {
                    try
                    {
                        return JsonConvert.DeserializeObject<ValidationResult>(response.Content);
                    }
                    catch (Exception ex)
                    {
                        // Turning the parse failure into a message keeps the caller's invalid
                        // branch uniform instead of exposing the exception.
                        return new ValidationResult() { IsValid = false, ValidationMessages = new List<string>() { ex.Message } };
                    }

                }
            }
            else
                return new ValidationResult() { IsValid = false, ValidationMessages = new List<string>() };
        }

        /// <summary>
        /// Sets ApiUrl from apiUrl, which rebases both the token and API URLs. It then rebuilds the
        /// shared client explicitly, since the setter does not, and delegates to the overload that
        /// takes a serial.
        /// </summary>
        public bool ResetPassword(string userLogin, string language, string serial, string apiUrl, ref string message)
        {
            ApiUrl = apiUrl;
            _restClient = new RestClient(this._apiUrl);
            return ResetPassword(userLogin, language, serial, ref message);

        }

        /// <summary>
        /// Delegates with an empty serial.
        /// </summary>
        public bool ResetPassword(string userLogin, string language, ref string message)
        {
            return ResetPassword(userLogin, language, "", ref message);
        }

        /// <summary>
        /// Requests a password reset with no token: the login is in the path, and language and
        /// serial are query values. On 200 message is cleared and true returned.
        /// </summary>
        public bool ResetPassword(string userLogin, string language, string serial, ref string message)
        {
            // Build request
            var request = new RestRequest("User/" + userLogin + "/forgotpassword", Method.POST);
            request.AddHeader("Content-Type", "application/json");

            request.AddQueryParameter("language", language);
            request.AddQueryParameter("serial", serial);

            var response = _restClient.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                message = "";
                return true;
            }
            else
            {
                // The error body must be a JSON string; any other body makes Json.NET throw out of
                // the method, leaving message unchanged.
                message = JsonConvert.DeserializeObject<string>(response.Content);
                return false;
            }

        }

        /// <summary>
        /// Returns the server's validation messages for the document's payment flow profile. Null
        /// means no Token; an empty list means the call failed or nothing was reported.
        /// </summary>
        public List<ValidationMessage> ValidatePaymentFlowProfile(Guid id)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Document/" + id.ToString() + "/ValidatePaymentFlowProfile", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<ValidationMessage>>(response.Content);
                }
                else
                    return new List<ValidationMessage>();
            }
            else
                return null;
        }

        /// <summary>
        /// Null when Token is missing and an empty list when the call fails, so the two cases can
        /// be told apart.
        /// </summary>
        public List<CountryCode> GetCountryCodes()
        {
            List<CountryCode> result = new List<CountryCode>();

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Document/GetCountryCodes", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<CountryCode>>(response.Content);
                }
                else
                    return new List<CountryCode>();
            }
            else
                return null;

        }

        /// <summary>
        /// Owner list for userId, with the same null-versus-empty convention as GetCountryCodes.
        /// </summary>
        public List<PleoOwner> GetPleoOwners(Guid userId)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest(String.Format("Pleo/{0}/GetPleoOwners", userId), Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<PleoOwner>>(response.Content);
                }
                else
                    return new List<PleoOwner>();
            }
            else
                return null;

        }

        /// <summary>
        /// Posts the owner identifiers as a JSON array, with the flow profile id as the flow query
        /// value, and returns the server's save results. Null means no Token and an empty list a
        /// failed call.
        /// </summary>
        public List<PleoOwnerSaveResult> SavePleoOwners(Guid userId, List<string> pleoOwners, Guid flowProfileId)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest(String.Format("Pleo/{0}/SaveOwners", userId), Method.POST);
                request.AddQueryParameter("flow", flowProfileId.ToString());
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");

                request.AddParameter("application/json", JsonConvert.SerializeObject(pleoOwners), ParameterType.RequestBody);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<PleoOwnerSaveResult>>(response.Content);
                }
                else
                    return new List<PleoOwnerSaveResult>();
            }
            else
                return null;

        }

        /// <summary>
        /// Moves a single document by wrapping its id in a one-element list, the shape the bulk
        /// endpoint takes, and returns the first entry of the result list. A missing Token gives
        /// null and a failed call a default ItemValidationResult.
        /// </summary>
        public ItemValidationResult MoveDocumentToCompany(int docId, string serial)
        {
            List<int> items = new List<int>();
            items.Add(docId);

            if (Token != null)
            {
                // Build request
                var request = new RestRequest("InterCompany/MoveDocuments", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.AddQueryParameter("targetSerial", serial);

                request.AddParameter("application/json", JsonConvert.SerializeObject(items), ParameterType.RequestBody);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    string content = response.Content;
                    List<ItemValidationResult> result= JsonConvert.DeserializeObject<List<ItemValidationResult>>(content);
                    return result[0];
                }
                else
                    return new ItemValidationResult();
            }
            else
                return null;

        }

        /// <summary>
        /// Converts HTML to PDF on the server. The HTML goes as one JSON string, so Json.NET
        /// escapes quotes and line breaks. The reply is read as the library's FileInfo DTO, which
        /// is why the type is qualified away from System.IO.FileInfo.
        /// </summary>
        public DTO.FileInfo GetPdfFromHtml(string html)
        {
            if (Token != null)
            {
                var request = new RestRequest("Document/GetPdfFromHtml", Method.POST);

                var requestBody = JsonConvert.SerializeObject(html);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");

                request.AddParameter("application/json; charset=utf8", requestBody, ParameterType.RequestBody);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<Syveza.BFOnline.Library.DTO.FileInfo>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Sets or clears a customer's favourite flag under LoginToken, with both values as query
        /// parameters on a POST. Returns the server's boolean; false also covers a missing token
        /// and failure.
        /// </summary>
        public bool SetCustomerFavorite(Guid customerId, bool isFavorite)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/SetCustomerFavorite", Method.POST);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");
                request.AddQueryParameter("customerId", customerId.ToString());
                request.AddQueryParameter("IsFavorite", isFavorite.ToString());

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<bool>(response.Content);
                }
                else
                {
                    return false;
                }
            }
            else
                return false;
        }

        /// <summary>
        /// Same as SetCustomerFavorite, for the quick-access flag.
        /// </summary>
        public bool SetCustomerQuickAccess(Guid customerId, bool quickAccess)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("User/SetCustomerQuickAccess", Method.POST);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");
                request.AddQueryParameter("customerId", customerId.ToString());
                request.AddQueryParameter("quickAccess", quickAccess.ToString());

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<bool>(response.Content);
                }
                else
                {
                    return false;
                }
            }
            else
                return false;
        }

        /// <summary>
        /// Several methods from here on are one-line calls into JSONRequestWithToken. That helper
        /// reuses the shared client, returns default when Token is null, and throws when the body
        /// cannot be read as the requested type.
        /// </summary>
        public List<EmployeeDTO> GetEmployees()
        {
            return JSONRequestWithToken<List<EmployeeDTO>>("Travel/GetEmployes", Method.GET, null, string.Empty);
        }

        public List<DocumentType> GetDocumentTypes()
        {
            return JSONRequestWithToken<List<DocumentType>>("Document/GetDocumentTypes", Method.GET, null, string.Empty);
        }

        /// <summary>
        /// Overload that returns one type, selected by its numeric id in the path.
        /// </summary>
        public DocumentType GetDocumentTypes(int id)
        {
            return JSONRequestWithToken< DocumentType>("Document/"+id.ToString()+"/GetDocumentType", Method.GET, null, string.Empty);
        }

        /// <summary>
        /// Uses JSONRequestWithoutToken, so translations can load before any login; that helper
        /// creates the shared client from _apiUrl if none exists.
        /// </summary>
        public List<TranslationInfo> GetTranslationsByLanguage(string language)
        {
            return JSONRequestWithoutToken<List<TranslationInfo>>("Translation/"+language+"/GetAllTranslationsByLanguage", Method.GET, null, string.Empty);
        }

        /// <summary>
        /// Resolves a culture name to a language key, also without a token.
        /// </summary>
        public string GetLanguageKey_ByCulture(string culture)
        {
            return JSONRequestWithoutToken<string>("Translation/"+culture+"/GetLanguageKey_ByCulture", Method.GET, null, string.Empty);
        }

        /// <summary>
        /// Custom vendor field definitions under the company token.
        /// </summary>
        public List<CustomVendorField> GetCustomVendorFields()
        {
            return JSONRequestWithToken<List<CustomVendorField>>("Vendor/GetCustomFields", Method.GET, null, string.Empty);
        }

        public List<FieldData> GetCustomVendorData(string id)
        {
            return JSONRequestWithToken<List<FieldData>>("Vendor/" + id + "/GetCustomData", Method.GET, null, string.Empty);
        }

        /// <summary>
        /// The field list is serialized here and passed as postData; the helper attaches it as the
        /// body because the method is POST.
        /// </summary>
        public List<FieldData> SaveCustomVendorData(string id, List<FieldData> data)
        {
            string postData = JsonConvert.SerializeObject(data);
            return JSONRequestWithToken<List<FieldData>>("Vendor/" + id + "/SaveCustomData", Method.POST, null, postData);
        }

        /// <summary>
        /// Writes one audit entry for each property difference that Audit.GetDifferences finds
        /// between the before and after objects. The entity name is chosen per difference: with a
        /// reference name it is the type name plus that name, for example User: Admins; otherwise,
        /// with a non-empty object id, it is the type name plus the GUID; otherwise it is the bare
        /// type name with no context identifier. Each entry is a separate CreateAudit request, and
        /// their results are not returned.
        /// </summary>
        public void CreateAuditDifferences(object currentObject, object changedObject, AdminLogInfo.ActionTypes type, AdminLogInfo.EventTypes eventType)
        {
            List<Difference> differences = Audit.GetDifferences(currentObject, changedObject);
            if (differences.Count > 0)
            {
                foreach (Difference diff in differences)
                {
                    if (diff.referenceName != "" && diff.referenceName != null)
                        CreateAudit(eventType, type, diff.ValA, diff.ValB, (currentObject.GetType().Name + ": " + diff.referenceName), diff.Prop, diff.objectId.ToString());
                    else if (diff.objectId != Guid.Empty && diff.objectId != null && diff.objectId.ToString() != "")
                        CreateAudit(eventType, type, diff.ValA, diff.ValB, String.Format("{0}: {1}", currentObject.GetType().Name, diff.objectId), diff.Prop, diff.objectId.ToString());
                    else
                        CreateAudit(eventType, type, diff.ValA, diff.ValB, currentObject.GetType().Name, diff.Prop, null);
                }
            }
        }



        /// <summary>
        /// Posts the login log under LoginToken through JSONRequestWithLoginToken, so it can run
        /// before a company is chosen; returns the server's boolean body.
        /// </summary>
        public bool CreateLoginLog(LoginLogRequest request)
        {
            return JSONRequestWithLoginToken<bool>("Audit/LoginLog", Method.POST, null, JsonConvert.SerializeObject(request));
        }

        /// <summary>
        /// Builds an anonymous object whose property names become the JSON field names, so renaming
        /// a parameter changes the wire format. ReferenceLoopHandling.Ignore drops properties that
        /// would loop back into an object already being written, so entity graphs with
        /// back-references still serialize. Any exception, including one from the helper, becomes
        /// false, and a missing Token also gives false through default(bool).
        /// </summary>
        public bool CreateAudit(AdminLogInfo.EventTypes eventType, AdminLogInfo.ActionTypes actionType,
            object preState, object postState, string entityName, string context = null, string contextIdentifier = null)
        {
            try
            {
                var adminLogInfo = new { eventType, actionType, preState, postState, entityName, context, contextIdentifier };
                JsonSerializerSettings settings = new JsonSerializerSettings { ReferenceLoopHandling = ReferenceLoopHandling.Ignore };
                return JSONRequestWithToken<bool>("Audit/CreateAudit", Method.POST, null, JsonConvert.SerializeObject(adminLogInfo, settings));
            }
            catch (Exception e)
            {
                return false;
            }
        }

        /// <summary>
        /// Same LoginToken path as CreateLoginLog, for bug reports.
        /// </summary>
        public bool SendBugReport(BugReport bugReport)
        {
            return JSONRequestWithLoginToken<bool>("Audit/BugReport", Method.POST, null, JsonConvert.SerializeObject(bugReport));
        }

        /// <summary>
        /// countryCode goes as a query value; the result is the allowed-currency response, or
        /// default when Token is missing.
        /// </summary>
        public DTO.NovemberFirst.AllowedCurrenciesResponse GetAllowedCurrencies(string countryCode)
        {
            return JSONRequestWithToken<DTO.NovemberFirst.AllowedCurrenciesResponse>("NovemberFirst/GetAllowedCurrencies", Method.GET,
                new Dictionary<string, string>() { { "countryCode", countryCode } }, string.Empty);
        }

        /// <summary>
        /// POST with the address as a query value and no body, because postData is empty.
        /// </summary>
        public bool SetUserEmail(string address)
        {
            return JSONRequestWithToken<bool>("user/updateEmail", Method.POST,
                new Dictionary<string, string>() { { "emailAddress", address } }, string.Empty);
        }

        public DTO.NovemberFirst.QuoteResponse GetQuote(string fromCountryCode, string toCountryCode, string fromCurrencyCode, string toCurrencyCode, double toAmount,
            DTO.NovemberFirst.FeeType feeType, DTO.NovemberFirst.Side side, DTO.NovemberFirst.PaymentType paymentType)
        {
            // All inputs travel as query values. The amount is formatted with the current culture
            // and any comma is then turned into a dot, so 1234.5, printed as 1234,5 under a
            // comma-decimal culture, reaches the server as 1234.5. The three enums are sent by
            // name through ToString.
            return JSONRequestWithToken<DTO.NovemberFirst.QuoteResponse>("NovemberFirst/GetQuote", Method.GET,
                new Dictionary<string, string>()
                {
                    { "fromCountryCode", fromCountryCode },
                    { "toCountryCode", toCountryCode },
                    { "fromCurrencyCode", fromCurrencyCode },
                    { "toCurrencyCode", toCurrencyCode },
                    { "toAmount", toAmount.ToString().Replace(",", ".") },
                    { "feeType", feeType.ToString() },
                    { "side", side.ToString() },
                    { "paymentType", paymentType.ToString() }
                }, string.Empty);
        }

        /// <summary>
        /// Returns the payment response as JSON text, or the message of any exception. When the
        /// helper throws with the response body as its message, the caller receives that raw body.
        /// </summary>
        public string CreatePaymentResultAsString(DTO.NovemberFirst.InternationalPaymentRequest requestData, bool executePayment)
        {
            try
            {
                DTO.NovemberFirst.InternationalPaymentResponse payment = CreateInternationalPayment(requestData, executePayment);
                return JsonConvert.SerializeObject(payment);
            }
            catch (Exception ex)
            {
                return ex.Message;
            }
        }

        public DTO.NovemberFirst.InternationalPaymentResponse CreateInternationalPayment(DTO.NovemberFirst.InternationalPaymentRequest requestData, bool executePayment)
        {
            // executePayment picks the endpoint: true posts to CreateAndExecutePayment and false
            // to CreatePayment, with the same JSON body.
            string action = executePayment ? "CreateAndExecutePayment" : "CreatePayment";
            return JSONRequestWithToken<DTO.NovemberFirst.InternationalPaymentResponse>("NovemberFirst/" + action, Method.POST, null, JsonConvert.SerializeObject(requestData));
        }

        /// <summary>
        /// Local payments are created and executed in a single call.
        /// </summary>
        public DTO.NovemberFirst.LocalPaymentResponse CreateLocalPayment(DTO.NovemberFirst.LocalPaymentRequest requestData)
        {
            return JSONRequestWithToken<DTO.NovemberFirst.LocalPaymentResponse>("NovemberFirst/CreateAndExecuteLocalPayment", Method.POST, null, JsonConvert.SerializeObject(requestData));
        }

        /// <summary>
        /// PUT with the reference as a query value; the helper attaches a body only for POST, so
        /// none is sent.
        /// </summary>
        public DTO.NovemberFirst.InternationalPaymentResponse ExecutePayment(string reference)
        {
            return JSONRequestWithToken<DTO.NovemberFirst.InternationalPaymentResponse>("NovemberFirst/ExecutePayment", Method.PUT,
                new Dictionary<string, string>() { { "reference", reference } }, string.Empty);
        }

        /// <summary>
        /// Unlike the other string variants this has no try, so helper exceptions reach the caller.
        /// </summary>
        public string ExecutePaymentAsString(string reference)
        {
            DTO.NovemberFirst.InternationalPaymentResponse payment = ExecutePayment(reference);
            return JsonConvert.SerializeObject(payment);
        }

        /// <summary>
        /// reference is appended to the path as given.
        /// </summary>
        public DTO.NovemberFirst.InternationalPaymentResponse GetPayment(string reference)
        {
            return JSONRequestWithToken<DTO.NovemberFirst.InternationalPaymentResponse>("NovemberFirst/Payments/" + reference, Method.GET, null, string.Empty);
        }

        /// <summary>
        /// GET returning the server's boolean; default false when Token is missing.
        /// </summary>
        public bool ReCreatePayment(Guid documentId)
        {
            return JSONRequestWithToken<bool>("NovemberFirst/ReCreatePayment/" + documentId.ToString(), Method.GET, null, string.Empty);
        }

        /// <summary>
        /// Deletion also goes through a GET and returns the server's boolean.
        /// </summary>
        public bool DeletePayment(Guid documentId)
        {
            return JSONRequestWithToken<bool>("NovemberFirst/ItemPaymentDelete/" + documentId.ToString(), Method.GET, null, string.Empty);
        }

        /// <summary>
        /// String result; null when Token is missing.
        /// </summary>
        public string GetApproveUrl()
        {
            return JSONRequestWithToken<string>("NovemberFirst/ApproveUrlGet", Method.GET, null, string.Empty);
        }

        /// <summary>
        /// Catches exceptions the same way as CreatePaymentResultAsString.
        /// </summary>
        public string GetPaymentAsString(string reference)
        {
            try
            {
                DTO.NovemberFirst.InternationalPaymentResponse payment = GetPayment(reference);
                return JsonConvert.SerializeObject(payment);
            }
            catch (Exception ex)
            {
                return ex.Message;
            }
        }

        /// <summary>
        /// Shared request path for the one-line wrappers. It builds the request for the shared
        /// client under the company token, attaches the JSON body only for a POST with non-empty
        /// postData, and adds each dictionary pair as a query value. No status check is made, so an
        /// error response's body is parsed like any other. Without Token it returns default(T):
        /// null, false or 0.
        /// </summary>
        private T JSONRequestWithToken<T>(string requestUrl, Method method, Dictionary<string, string> parameters, string postData)
        {
            if (Token != null)
            {
                string jsonResult = string.Empty;
                try
                {
                    RestRequest request = new RestRequest(requestUrl, method);

                    request.AddHeader("Authorization", "Bearer " + Token.access_token);
                    request.AddHeader("Content-Type", "application/json");
                    // GET and PUT calls never carry a body here, even when postData is given.
                    if (method == Method.POST && !string.IsNullOrEmpty(postData))
                    {
                        request.AddParameter("application/json", postData, ParameterType.RequestBody);
                    }
                    if (parameters != null)
                    {
                        foreach (var kv in parameters)
                            request.AddQueryParameter(kv.Key, kv.Value);
                    }

                    request.RequestFormat = DataFormat.Json;
                    IRestResponse response = _restClient.Execute(request);
                    jsonResult = response.Content;
                    return JsonConvert.DeserializeObject<T>(jsonResult);
                }
                catch (Exception e)
                {
                    // A non-empty body becomes the new exception's message, so UI code can show
                    // the server's error text; the original exception is not attached in that
                    // case. With no body, the original exception is rethrown.
                    if (!string.IsNullOrEmpty(jsonResult))
                        throw new Exception(jsonResult);
                    throw e;
                }
            }
            else return default(T);
        }

        /// <summary>
        /// Maps a type's full name to a lowercase path by turning dots into slashes, so A.B.Item
        /// becomes a/b/item; other characters in nested or generic names are kept.
        /// </summary>
        public static string TypeToUrl(Type type)
        {
            return type.ToString().Replace(".", "/").ToLower();
        }

        /// <summary>
        /// Same as JSONRequestWithToken, but authorised with LoginToken, for calls that must work
        /// before a company is selected.
        /// </summary>
        private T JSONRequestWithLoginToken<T>(string requestUrl, Method method, Dictionary<string, string> parameters, string postData)
        {
            if (LoginToken != null)
            {
                string jsonResult = string.Empty;
                try
                {
                    RestRequest request = new RestRequest(requestUrl, method);

                    request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);
                    request.AddHeader("Content-Type", "application/json");
                    if (method == Method.POST && !string.IsNullOrEmpty(postData))
                    {
                        request.AddParameter("application/json", postData, ParameterType.RequestBody);
                    }
                    if (parameters != null)
                    {
                        foreach (var kv in parameters)
                            request.AddQueryParameter(kv.Key, kv.Value);
                    }

                    request.RequestFormat = DataFormat.Json;
                    IRestResponse response = _restClient.Execute(request);
                    jsonResult = response.Content;
                    return JsonConvert.DeserializeObject<T>(jsonResult);
                }
                catch (Exception e)
                {
                    if (!string.IsNullOrEmpty(jsonResult))
                        throw new Exception(jsonResult);
                    throw e;
                }
            }
            return default(T);
        }

        /// <summary>
        /// Same request handling with no Authorization header. It is the only helper that creates
        /// the shared client when it is missing, using _apiUrl.
        /// </summary>
        private T JSONRequestWithoutToken<T>(string requestUrl, Method method, Dictionary<string, string> parameters, string postData)
        {
            if (_restClient == null)
                _restClient = new RestClient(this._apiUrl);

            string jsonResult = string.Empty;

            try
            {
                RestRequest request = new RestRequest(requestUrl, method);
                request.AddHeader("Content-Type", "application/json");
                if (method == Method.POST && !string.IsNullOrEmpty(postData))
                {
                    request.AddParameter("application/json", postData, ParameterType.RequestBody);
                }
                if (parameters != null)
                {
                    foreach (var kv in parameters)
                        request.AddQueryParameter(kv.Key, kv.Value);
                }

                request.RequestFormat = DataFormat.Json;
                IRestResponse response = _restClient.Execute(request);
                jsonResult = response.Content;
                return JsonConvert.DeserializeObject<T>(jsonResult);
            }
            catch (Exception e)
            {
                if (!string.IsNullOrEmpty(jsonResult))
                    throw new Exception(jsonResult);
                throw e;
            }
        }

        /// <summary>
        /// Published messages for the user under LoginToken; null on a missing token or failure.
        /// </summary>
        public List<MessageDTO> messages_GetPublished()
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("Message/GetAllPublished", Method.GET);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<MessageDTO>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// String.Format writes the enum into the path by name, so the default puts CLIENT in the
        /// last segment. The two-argument messages_GetPublished sends enum values as numbers
        /// instead.
        /// </summary>
        public List<MessageDTO> messages_GetHistory(ShowMessageType showMessageType = ShowMessageType.CLIENT)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest(String.Format("Message/GetMessageHistory/{0}", showMessageType), Method.GET);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<MessageDTO>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Both enums are cast to int, so the path carries their numeric values rather than their
        /// names.
        /// </summary>
        public List<MessageDTO> messages_GetPublished(DTO.Message.MessageType messageType, ShowMessageType showMessageType)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("Message/" + (int)messageType + "/GetAllPublished/" + (int)showMessageType, Method.GET);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<MessageDTO>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// The status integer is a path segment; only a 200 counts.
        /// </summary>
        public bool message_UserStatus_Update(Guid messageId, int status)
        {
            if (LoginToken != null)
            {
                // Build request
                var request = new RestRequest("Message/" + messageId.ToString() + "/UpdateUserStatus/" + status.ToString(), Method.POST);

                request.AddHeader("Authorization", "Bearer " + LoginToken.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Both ids are path segments, object first and group second; null on a missing token or
        /// failure.
        /// </summary>
        public List<PermissionGroupInfo> Permissions_GetByObjectAndGroup(Guid objectId, Guid groupId)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Permission/GetByObjectAndGroup/" + objectId.ToString() + "/" + groupId.ToString(), Method.GET);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<PermissionGroupInfo>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Posts the attachment ids as a JSON body through AddJsonBody, with the owner document in
        /// the path; status-only result.
        /// </summary>
        public bool MergeDocuments(Guid OwnerDocument, List<Guid> selectedAttachments)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest(String.Format("Document/MergeDocuments/{0}", OwnerDocument), Method.POST);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddJsonBody(selectedAttachments);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Three outcomes: the URL string on 200, null on 404, and a KeyNotFoundException for a
        /// missing Token or any other status, so callers must catch it.
        /// </summary>
        public string GetOptimizationUrl(Guid DocumentId)
        {
            if (Token != null)
            {
                var request = new RestRequest(String.Format("Document/OptimizeDocument/{0}", DocumentId), Method.POST);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<string>(response.Content);
                }
                else if (response.StatusCode == HttpStatusCode.NotFound)
                {
                    return null;
                }
            }
            throw new KeyNotFoundException();
        }

        /// <summary>
        /// Null when Token is missing or the call fails.
        /// </summary>
        public List<MatchEmployee> GetMatchEmployees()
        {
            if (Token != null)
            {
                var request = new RestRequest("Match/MatchEmployees", Method.GET);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return JsonConvert.DeserializeObject<List<MatchEmployee>>(response.Content);
            }
            return null;
        }

        /// <summary>
        /// Sets a match employee on a user
        /// </summary>
        /// <param name="UserId"></param>
        /// <param name="MatchEmployeeId"></param>
        /// <returns></returns>
        public bool SetMatchEmployee(Guid UserId, string MatchEmployeeId)
        {
            // The employee id string is formatted into the path after the user id. Returns the
            // server's boolean; false when Token is missing or the answer is not 200.
            if (Token != null)
            {
                var request = new RestRequest(String.Format("Match/{0}/MatchEmployees/{1}", UserId, MatchEmployeeId), Method.POST);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return JsonConvert.DeserializeObject<bool>(response.Content);
            }
            return false;
        }

        /// <summary>
        /// Removes a match employee on a user
        /// </summary>
        /// <param name="UserId"></param>
        /// <returns></returns>
        public bool RemoveMatchEmployee(Guid UserId)
        {
            // Same shape, with the fixed segment Remove where the employee id would be.
            if (Token != null)
            {
                var request = new RestRequest(String.Format("Match/{0}/MatchEmployees/Remove", UserId), Method.POST);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return JsonConvert.DeserializeObject<bool>(response.Content);
            }
            return false;
        }

        /// <summary>
        /// Matched lines for one item; null on a missing token or failure.
        /// </summary>
        public List<DTO.Match.MatchedProductLine> GetMatchedLines(Guid itemId)
        {
            if (Token != null)
            {
                var request = new RestRequest(string.Format("Match/GetMatchedLines/{0}", itemId), Method.GET);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return JsonConvert.DeserializeObject<List<DTO.Match.MatchedProductLine>>(response.Content);
            }
            return null;
        }

        /// <summary>
        /// Null on a missing token or failure.
        /// </summary>
        public List<UserProkura> GetUserProkuras(Guid userId)
        {
            if (Token != null)
            {
                var request = new RestRequest(String.Format("User/GetUserProkuraList/{0}", userId), Method.GET);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return JsonConvert.DeserializeObject<List<UserProkura>>(response.Content);
            }
            return null;
        }

        /// <summary>
        /// Posts the record through AddJsonBody and returns the server's boolean; false on a
        /// missing token or a non-200 answer.
        /// </summary>
        public bool SaveUserProkura(UserProkura userProkura)
        {
            if (Token != null)
            {
                var request = new RestRequest("User/SaveUserProkura", Method.POST);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddJsonBody(userProkura);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return JsonConvert.DeserializeObject<bool>(response.Content);
            }
            return false;
        }

        public bool DeleteUserProkura(Guid userProkuraId)
        {
            if (Token != null)
            {
                var request = new RestRequest(String.Format("User/DeleteUserProkura/{0}", userProkuraId), Method.POST);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return JsonConvert.DeserializeObject<bool>(response.Content);
            }
            return false;
        }

        /// <summary>
        /// Column definitions of a named list, with language as a query value, through
        /// JSONRequestWithToken.
        /// </summary>
        public List<DTO.CustomList.Column> GetListColumnsByName(string name, string language)
        {
            return JSONRequestWithToken<List<DTO.CustomList.Column>>("CustomList/" + name + "/GetColumnsByName", Method.GET,
                new Dictionary<string, string>() { { "language", language } }, string.Empty);
        }

        public Profile GetListProfileByName(string name)
        {
            return JSONRequestWithToken<Profile>("CustomList/" + name + "/GetProfileByName", Method.GET, null, string.Empty);
        }

        public List<Profile> GetListProfiles()
        {
            return JSONRequestWithToken<List<Profile>>("CustomList/GetProfiles", Method.GET, null, string.Empty);
        }

        /// <summary>
        /// Sends the mapping as raw JSON and returns the mapping the server sends back, or null.
        /// </summary>
        public DTO.CustomList.FieldMapping GetListFieldMappings(DTO.CustomList.FieldMapping mapping)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("MenuTree/GetFieldMapping", Method.POST);
                var requestBody = JsonConvert.SerializeObject(mapping);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.AddParameter("application/json; charset=utf8", requestBody, ParameterType.RequestBody);
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<DTO.CustomList.FieldMapping>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;

        }

        /// <summary>
        /// Posts one row as raw JSON, with the profile id in the path; true only on 200.
        /// </summary>
        public bool AddCustomListLine(CustomListRowData listRowData, Guid profileId, string language)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("CustomList/" + profileId.ToString() + "/AddLine", Method.POST);
                var requestBody = JsonConvert.SerializeObject(listRowData);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.AddParameter("application/json; charset=utf8", requestBody, ParameterType.RequestBody);
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Returns a list's rows as a DataSet read from XML, with the same assembly-name mapping as
        /// ExecuteSP; the EMPTY DataSet on a missing token or failure.
        /// </summary>
        public DataSet GetCustomListLines(Guid itemId, string profile)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("CustomList/" + itemId.ToString() + "/GetLines", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");
                request.AddHeader("Accept", "application/xml");
                request.AddQueryParameter("profile", profile);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return DeserializeXML(response.Content.Replace("System.Private.CoreLib", "mscorlib"));
                }
                else
                    return new DataSet("EMPTY");
            }
            else
                return new DataSet("EMPTY");
        }

        /// <summary>
        /// Saves a table of rows. The table must belong to a DataSet, because its DataSet is
        /// dereferenced, and both are switched to binary remoting format before serialization. The
        /// XML text then has mscorlib replaced with System.Private.CoreLib, the reverse of the read
        /// path, so the server can resolve the column types.
        /// </summary>
        public bool SaveCustomListLine(string profile, DataTable lineData)
        {
            if (Token != null)
            {
                //To fix mscorlib issue in webapi
                lineData.DataSet.RemotingFormat = SerializationFormat.Binary;
                lineData.RemotingFormat = SerializationFormat.Binary;

                // Build request
                var request = new RestRequest("CustomList/SaveLine", Method.POST);

                string requestBody = serializeObject(lineData);
                requestBody = requestBody.Replace("mscorlib", "System.Private.CoreLib");

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddHeader("Connection", "keep-alive");
                request.AddParameter("application/xml; charset=utf8", requestBody, ParameterType.RequestBody);
                request.AddQueryParameter("profile", profile);
                request.RequestFormat = DataFormat.Xml;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {

                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Uses XmlSerializer for the object's runtime type, so a DataTable is written through its
        /// own IXmlSerializable implementation; a null argument fails at GetType.
        /// </summary>
        private string serializeObject(object data)
        {
            using (var writer = new StringWriter())
            {
                var type = data.GetType();
                var serializer = new XmlSerializer(type);
                serializer.Serialize(writer, data);
                return writer.ToString();
            }
        }

        /// <summary>
        /// Combo data for one field of a profile, as a DataSet; the profile goes both in the path
        /// and as a query value.
        /// </summary>
        public DataSet GetCustomComboData(Guid itemId, string profile, string fieldName)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("CustomList/" + profile + "/GetComboData/" + fieldName, Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");
                request.AddHeader("Accept", "application/xml");
                request.AddQueryParameter("profile", profile);
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return DeserializeXML(response.Content.Replace("System.Private.CoreLib", "mscorlib"));
                }
                else
                    return new DataSet("EMPTY");
            }
            else
                return new DataSet("EMPTY");
        }

        /// <summary>
        /// This overload posts the current row's query info as JSON to a separate endpoint, with
        /// field and menu in the path; the reply DataSet gets the same assembly-name mapping.
        /// </summary>
        public DataSet GetCustomComboData(string fieldName, string profileName, Guid menuId, ComboListQueryInfo rowData)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("CustomList/" + profileName + "/GetComboDataUdv/" + fieldName + "/" + menuId.ToString(), Method.POST);
                var requestBody = JsonConvert.SerializeObject(rowData);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");
                request.AddHeader("Accept", "application/xml");
                request.AddParameter("application/json; charset=utf8", requestBody, ParameterType.RequestBody);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return DeserializeXML(response.Content.Replace("System.Private.CoreLib", "mscorlib"));
                }
                else
                    return new DataSet("EMPTY");
            }
            else
                return new DataSet("EMPTY");

        }

        /// <summary>
        /// Profile and id are path segments, profile first; only a 200 counts.
        /// </summary>
        public bool DeleteCustomLine(Guid id, Guid profile)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("CustomList/" + profile.ToString() + "/Delete/" + id.ToString(), Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");
                request.AddHeader("Accept", "application/json");
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Posts the edited row as raw JSON, with the profile id and language in the path;
        /// status-only result.
        /// </summary>
        public bool UpdateCustomListLine(CustomListRowData listRowData, Guid profileId, string language)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("CustomList/" + profileId.ToString() + " /UpdateLine/" + language, Method.POST);
                var requestBody = JsonConvert.SerializeObject(listRowData);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.AddParameter("application/json; charset=utf8", requestBody, ParameterType.RequestBody);
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Validates a row on the server and returns per-field results. An empty list is returned
        /// for a missing token, for a failed call and when the server reports nothing.
        /// </summary>
        public List<FieldValidationResult> ValidateCustomListLine(CustomListRowData listRowData, Guid profileId, string language, Guid menu)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("CustomList/" + profileId.ToString() + "/ValidateRow/" + language + "/" + menu.ToString(), Method.POST);
                var requestBody = JsonConvert.SerializeObject(listRowData);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.AddParameter("application/json; charset=utf8", requestBody, ParameterType.RequestBody);
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<FieldValidationResult>>(response.Content);
                }
                else
                    return new List<FieldValidationResult>();
            }
            else
                return new List<FieldValidationResult>();
        }

        /// <summary>
        /// Adds a template for an item and returns the stored template the server sends back, or
        /// null.
        /// </summary>
        public TemplateHeader CustomList_Template_Add(TemplateHeader template, Guid itemId)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("CustomList/Template/" + itemId.ToString() + "/Add", Method.POST);
                var requestBody = JsonConvert.SerializeObject(template);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.AddParameter("application/json; charset=utf8", requestBody, ParameterType.RequestBody);
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<TemplateHeader>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Name, vendor number and the public flag, as True or False, are path segments in that
        /// order.
        /// </summary>
        public DTO.CustomList.TemplateHeader CustomList_Template_GetByName(string name, string vendorNo, bool isPublic)
        {
            if (Token != null)
            {
                var request = new RestRequest("CustomList/Template/GetByName/" + name + "/" + vendorNo + "/" + isPublic.ToString(), Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<DTO.CustomList.TemplateHeader>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// One template by id; null on a missing token or failure.
        /// </summary>
        public DTO.CustomList.TemplateHeader CustomList_Template_GetById(Guid id)
        {
            if (Token != null)
            {
                var request = new RestRequest("CustomList/Template/GetById/" + id.ToString(), Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<DTO.CustomList.TemplateHeader>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Sends the header through AddJsonBody, with the id in the path; status-only result.
        /// </summary>
        public bool CustomList_Template_Update(Guid id, DTO.CustomList.TemplateHeader templateHeader)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest(String.Format("CustomList/Template/{0}/update", id), Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.AddJsonBody(templateHeader);
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Applies template id to item itemId and returns the server's string reply, or null.
        /// </summary>
        public string CustomList_Template_Apply(Guid id, Guid itemId)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("CustomList/Template/" + id.ToString() + "/Apply/" + itemId.ToString(), Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<string>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        public bool CustomList_Template_Delete(Guid id)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("CustomList/Template/" + id.ToString() + "/Delete", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return true;
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Vendor data for a profile as a DataSet, read from XML with the assembly-name mapping.
        /// </summary>
        public DataSet CustomList_Template_GetData_ByVendor(string vendorNo, Guid profile)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("CustomList/Template/GetDataByVendor/" + vendorNo + "/" + profile.ToString(), Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");
                request.AddHeader("Accept", "application/xml");
                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return DeserializeXML(response.Content.Replace("System.Private.CoreLib", "mscorlib"));
                }
                else
                    return new DataSet("EMPTY");
            }
            else
                return new DataSet("EMPTY");
        }

        /// <summary>
        /// Templates for a vendor and profile; null on a missing token or failure.
        /// </summary>
        public List<DTO.CustomList.TemplateHeader> CustomList_Template_GetByVendor(string vendorNo, Guid profileId)
        {
            if (Token != null)
            {
                var request = new RestRequest("CustomList/Template/GetByVendor/" + vendorNo + "/" + profileId.ToString(), Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.RequestFormat = DataFormat.Json;

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<DTO.CustomList.TemplateHeader>>(response.Content);
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// Approval goes through JSONRequestWithToken as a GET, with NoAutoExport sent as True or
        /// False, and returns the resulting flow status.
        /// </summary>
        public FlowStatusInfo ApproveDocument(Guid documentId, bool noAutoExport)
        {
            return JSONRequestWithToken<FlowStatusInfo>("V2/Document/" + documentId.ToString() + "/Approve", Method.GET,
                new Dictionary<string, string>() { { "NoAutoExport", noAutoExport.ToString() } }, string.Empty);
        }

        public List<DTO.FlowProfile> GetFlowProfilesByUserLogin(string userLogin)
        {
            return JSONRequestWithToken<List<DTO.FlowProfile>>("Flow/" + userLogin + "/GetProfilesByUserLogin", Method.GET, null, string.Empty);
        }

        /// <summary>
        /// POST with no body; returns the server's boolean.
        /// </summary>
        public bool RemoveUserFromProfiles(string userLogin)
        {
            return JSONRequestWithToken<bool>("Flow/" + userLogin + "/RemoveUserFromProfiles", Method.POST, null, string.Empty);
        }

        /// <summary>
        /// GET that creates a flow from profileId, passed as a query value, and returns the created
        /// flow.
        /// </summary>
        public DTO.FlowProfile CreateFlow(Guid documentId, Guid flowProfileId)
        {
            return JSONRequestWithToken<DTO.FlowProfile>("Document/" + documentId.ToString() + "/CreateFlow", Method.GET,
                new Dictionary<string, string>() { { "profileId", flowProfileId.ToString() } }, string.Empty);
        }

        /// <summary>
        /// Document, current user and next user are path segments in that order; returns the
        /// server's boolean.
        /// </summary>
        public bool ReplaceUserInActiveFlow(Guid documentId, Guid currentUser, Guid nextUser)
        {
            return JSONRequestWithToken<bool>("Flow/" + documentId.ToString() + "/ReplaceUserInActiveFlow/" + currentUser.ToString() + "/" + nextUser.ToString(),
                Method.POST, null, string.Empty);
        }

        /// <summary>
        /// Same path shape as ReplaceUserInActiveFlow, for the inject endpoint.
        /// </summary>
        public bool InjectUserInActiveFlow(Guid documentId, Guid currentUser, Guid nextUser)
        {
            return JSONRequestWithToken<bool>("Flow/" + documentId.ToString() + "/InjectUserInActiveFlow/" + currentUser.ToString() + "/" + nextUser.ToString(),
                Method.POST, null, string.Empty);
        }

        /// <summary>
        /// Posts a hand-built profile as raw JSON, with startFlow as True or False in the query
        /// string; status-only result.
        /// </summary>
        public bool CreateManuelFlow(Guid documentId, DTO.FlowProfile profile, bool startFlow)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Document/" + documentId.ToString() + "/CreateManuelFlow", Method.POST);
                var requestBody = JsonConvert.SerializeObject(profile);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");

                request.AddQueryParameter("startFlow", startFlow.ToString());

                request.AddParameter("application/json; charset=utf8", requestBody, ParameterType.RequestBody);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// POST with no body and the document in the path; status-only result.
        /// </summary>
        public bool CancelFlow(Guid documentId)
        {
            if (Token != null)
            {
                // Build request

                var request = new RestRequest("Document/" + documentId.ToString() + "/CancelFlow", Method.POST);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Status-only POST with the item id in the path.
        /// </summary>
        public bool ResetInvoiceMatch(Guid ItemId)
        {
            if (Token != null)
            {
                // Build request

                var request = new RestRequest(String.Format("/match/ResetInvoiceMatch/{0}", ItemId), Method.POST);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Connection", "keep-alive");
                request.AddHeader("Content-Type", "application/json");

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Returns the server's list of strings from a GET to the decline endpoint.
        /// </summary>
        public List<string> DeclineDocument(Guid documentId)
        {
            return JSONRequestWithToken<List<string>>("Document/" + documentId.ToString() + "/Decline", Method.GET, null, string.Empty);
        }

        /// <summary>
        /// The context integer goes as a query value. Null means no Token; an empty list means a
        /// failed call.
        /// </summary>
        public List<string> DocumentValidation(Guid id, int validationContext)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Document/" + id.ToString() + "/Validation", Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                request.AddQueryParameter("context", validationContext.ToString());

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<string>>(response.Content);
                }
                else
                    return new List<string>();
            }
            else
                return null;
        }

        /// <summary>
        /// Export statuses for one item, with the same null-versus-empty convention as
        /// DocumentValidation.
        /// </summary>
        public List<ExportStatusInfo> GetExportStatus(Guid id)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest("Integration/GetExportStatusForItem/" + id.ToString(), Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return JsonConvert.DeserializeObject<List<ExportStatusInfo>>(response.Content);
                }
                else
                    return new List<ExportStatusInfo>();
            }
            else
                return null;
        }

        /// <summary>
        /// The integration type is formatted into the path by enum name and followed by the item
        /// id; status-only result.
        /// </summary>
        public bool ReExportItem(Guid id, Syveza.BFOnline.Library.Enums.IntegrationType integrationType)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest(String.Format("Integration/{0}/ReExportItem/{1}", integrationType, id), Method.GET);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// POST with the id in the path and no body; status-only result.
        /// </summary>
        public bool ExportItem(Guid id)
        {
            if (Token != null)
            {
                // Build request
                var request = new RestRequest(String.Format("Integration/ExecuteDocumentExport/{0}", id), Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return true;
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Posts the export requests as a raw JSON array; status-only result.
        /// </summary>
        public bool ExportItems(List<ExportRequestDTO> exports)
        {
            if (Token != null)
            {
                string requestBody = JsonConvert.SerializeObject(exports);

                // Build request
                var request = new RestRequest("Integration/ExecuteDocumentsExport", Method.POST);
                request.AddHeader("Authorization", "Bearer " + Token.access_token);
                request.AddHeader("Content-Type", "application/json");
                request.AddParameter("application/json; charset=utf8", requestBody, ParameterType.RequestBody);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                    return true;
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Marked async but contains no await, so the request runs synchronously on the caller's
        /// thread, and the task is already completed when the caller receives it.
        /// </summary>
        public async System.Threading.Tasks.Task<bool> ExecuteReExport(Syveza.BFOnline.Library.Enums.IntegrationType integrationType)
        {
            if (Token != null)
            {
                var request = new RestRequest(String.Format("Integration/{0}/ExecuteReExport", integrationType), Method.GET);

                request.AddHeader("Authorization", "Bearer " + Token.access_token);

                var response = _restClient.Execute(request);

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    return true;
                }
                return false;
            }
            return false;
        }

    }
}
