#region Namespace Imports

using System;
using System.Collections.Generic;
using System.Data;
using System.ServiceModel;
using System.ServiceModel.Channels;
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Carrier;
using Elvetix.Contracts.Data.DesktopClient;
using Elvetix.Contracts.Data.Flags;
using Elvetix.Contracts.Data.Labels;
using Elvetix.Contracts.Data.PurchaseOrders;
using Elvetix.Contracts.Data.Recipient;
using Elvetix.Contracts.Data.Reports;
using Elvetix.Contracts.Data.ScreenLayouts;
using Elvetix.Contracts.Data.Search;
using Elvetix.Contracts.Data.Security;
using Elvetix.Contracts.Security;
using Elvetix.Contracts.Services;
using Elvetix.Desktop.Core;
using Elvetix.Contracts.Data;

#endregion Namespace Imports


namespace Elvetix.Wcf.Client.Proxies
{
    /// <summary>
    /// Proxy for IIntraSpeedConsoleService in which every operation has the same shape. It calls
    /// Channel, and if that throws,
    /// ZenneRixServiceClientExceptionHandler.HandleDesktopException decides. True repeats the
    /// call through the owner's SpeedConsoleClient; false rethrows the original exception with its
    /// stack trace intact. A finally block then resets RetryCount. An operation added to the
    /// contract needs the same try, catch and finally to behave like the others.
    /// </summary>
    public class ZenneRixSpeedConsoleServiceClient : ClientBase<IIntraSpeedConsoleService>, IIntraSpeedConsoleService
    {
        #region Private Members

        private ZenneRixServiceClientsManager _owner;

        #endregion // Private Members



        #region Constructor

        /// <summary>
        /// Leaves Owner null; it has to be set afterwards, before the proxy is used.
        /// </summary>
        public ZenneRixSpeedConsoleServiceClient(Binding binding, EndpointAddress remoteAddress)
            : base(binding, remoteAddress)
        {
        }

        #endregion // Constructor



        #region Properties

        /// <summary>
        /// Static, so one count is shared by every instance of this class and by every thread. This
        /// class only ever writes 0 to it, at the end of each operation whatever the outcome. A
        /// call ending on one thread therefore also clears the count seen by a call still in
        /// progress on another.
        /// </summary>
        public static int RetryCount { get; set; }

        /// <summary>
        /// Must be assigned before a call can fail. Each catch block hands it to the handler, and a
        /// retry reads SpeedConsoleClient from it, which throws NullReferenceException while it is
        /// still null. The setter is internal, so only code in this assembly can assign it.
        /// </summary>
        public ZenneRixServiceClientsManager Owner
        {
            get { return this._owner; }
            internal set
            {
                // Null is refused, so once set, the owner cannot be cleared again through this
                // property.
                if (value == null) throw new ArgumentNullException("owner");
                this._owner = value;
            }
        }

        #endregion // Properties



        #region Public Methods

        #region IIntraSpeedConsoleService Members

        /// <summary>
        ///     Performs windows authentication to the IntraSuite users table.
        ///     The authenticated user contains the permissions types and permission items the user has
        /// </summary>
        /// <returns>
        ///     The authenticated user.
        /// </returns>
        /// <exception cref="FaultException`1">
        ///     The clientInfo parameter is null
        ///     -or-
        ///     An IntraBRIVOBEXConfigException occurs retrieving the config settings
        /// </exception>
        /// <exception cref="IntraBRIVOBEXAuthenticationException">
        ///     The IntraSuite user is not authorized to log-in
        /// </exception>
        /// <exception cref="IntraBRIVOBEXException">
        ///     An error occurs in the data tier while trying to authenticate the user against the IntraSuite
        ///     database. The StatusMessage will contain the SQL server error message.
        /// </exception>
        public ZenneRixUserPrincipal AuthenticateUser(ZenneRixClientInfo clientInfo)
        {
            try
            {
                // Calling through Channel opens the proxy automatically if it has not been opened
                // yet.
                return Channel.AuthenticateUser(clientInfo);
            }
            catch (Exception ex)
            {
                // Every exception type lands here: FaultException<T> for the server-side errors
                // listed above, as well as communication and timeout failures. Only a true result
                // from the handler leads to a second attempt.
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    // The retry goes through the owner's SpeedConsoleClient rather than this
                    // proxy's Channel, because a WCF channel in the Faulted state rejects every
                    // further call. If SpeedConsoleClient still refers to this same instance, the
                    // retry meets that same channel. The retried call has its own catch and
                    // finally, so whether a second failure is tried again depends only on the
                    // handler. Its finally also sets RetryCount to 0 before this one does.
                    return this._owner.SpeedConsoleClient.AuthenticateUser(clientInfo);
                }
                else
                    throw;
            }
            finally
            {
                // This runs after the retry inside the catch has returned or thrown, so any count
                // the handler left while handling the first failure is still in place during the
                // retry. A reset placed before the retry would clear it. It also runs when the
                // exception is rethrown, so a failed call never leaves a non-zero count for the
                // next one.
                RetryCount = 0;
            }
        }

        /// <summary>
        ///     Returns a list of flags which meet the specified criteria
        /// </summary>
        /// <param name="flagType">
        ///     The type of flag to search for
        /// </param>
        /// <param name="refId">
        ///     The possible id of the record being checked
        /// </param>
        /// <returns>
        ///     A dataset contain a row for each found flag record
        /// </returns>
        /// <exception cref="FaultException`1">
        ///     An error occured while retrieving the flags from the database
        /// </exception>
        public DataSet GetFlags(FlagType flagType, string refId)
        {
            try
            {
                return Channel.GetFlags(flagType, refId);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetFlags(flagType, refId);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public DataSet GetReportNames()
        {
            try
            {
                return Channel.GetReportNames();
            }
            catch (Exception e)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, e))
                {
                    return this._owner.SpeedConsoleClient.GetReportNames();
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        /// <summary>
        ///     Determines what type of incoming asset is being processed
        /// </summary>
        /// <param name="input">
        ///     The data describing the asset being processed
        /// </param>
        /// <returns>
        ///     A data structure containing the information regarding the asset id and what type of asset it is
        /// </returns>
        /// <remarks>
        ///     This method will validate the asset id and determine what type of asset it is
        /// </remarks>
        /// <exception cref="FaultException`1">
        ///     An error occurs while trying to perform the logic with the database
        /// </exception>
        public ProcessAssetReturnData ProcessNewAsset(ProcessAssetInput input)
        {
            try
            {
                return Channel.ProcessNewAsset(input);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.ProcessNewAsset(input);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        /// <summary>
        ///     Adds or updates a particular flag record
        /// </summary>
        /// <param name="flagOp">
        ///     The operation to perform
        /// </param>
        /// <param name="flag">
        ///     The values to use to update
        /// </param>
        /// <returns>
        ///     The id of the flag affected.
        /// </returns>
        /// <exception cref="FaultException`1">
        ///     An error occurred updating the flag.
        /// </exception>
        public int UpdateFlag(FlagOperation flagOp, FlagRecord flag)
        {
            try
            {
                return Channel.UpdateFlag(flagOp, flag);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    // flagOp and flag are sent again unchanged. If the first attempt was applied
                    // on the server before the failure reached the client, the operation runs a
                    // second time, and the id returned is the one from the second run.
                    return this._owner.SpeedConsoleClient.UpdateFlag(flagOp, flag);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        /// <summary>
        ///     Returns the parameters necessary to fill in for a given Intra report
        /// </summary>
        /// <param name="reportId">
        ///     The id of the report
        /// </param>
        /// <param name="standardParameters">
        ///                  The primary parameters that are used in each report:
        ///                  -StartDate
        ///                  -EndDate
        ///                  -Work Order ID
        ///                  -User ID
        /// </param>
        /// <returns>
        ///     A data structure containing all the parameters for a report
        /// </returns>
        public ReportParameterFieldDefinition[] GetReportParameters(int reportId, IntraStandardReportParameters standardParameters)
        {
            try
            {
                return Channel.GetReportParameters(reportId, standardParameters);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetReportParameters(reportId, standardParameters);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        public ReportFile GenerateReport(int reportId, IntraStandardReportParameters standardParameters, ReportParameterInputValue[] reportParameterValues, ReportExportFormatType exportFormatType)
        {
            try
            {
                return Channel.GenerateReport(reportId, standardParameters, reportParameterValues, exportFormatType);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GenerateReport(reportId, standardParameters, reportParameterValues, exportFormatType);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public ReportFile GenerateReportV2(GenerateReportParameters reportParameters)
        {
            try
            {
                return Channel.GenerateReportV2(reportParameters);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GenerateReportV2(reportParameters);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public bool UpdateClientConfig(DataSet dsSettings)
        {
            try
            {
                return Channel.UpdateClientConfig(dsSettings);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.UpdateClientConfig(dsSettings);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        /// <summary>
        ///     Generates a search on the given list of search criteria
        /// </summary>
        /// <param name="searchCriteria">
        ///     A list of all the individual search criteria for this query
        /// </param>
        /// <returns>
        ///     A dataset containing a row for each product in the asset table that matched the user's criteria
        /// </returns>
        /// <exception cref="FaultException`1">
        ///     An error accessing the underlying database while trying to perform the query.
        /// </exception>
        public DataSet PerformSearch(SearchCriteria searchCriteria, string searchId)
        {
            try
            {
                return Channel.PerformSearch(searchCriteria, searchId);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.PerformSearch(searchCriteria, searchId);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        public bool CancelSearch(string searchId)
        {
            try
            {
                return Channel.CancelSearch(searchId);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.CancelSearch(searchId);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }

        }


        /// <summary>
        ///     Get all active saved searches for all users in the system
        /// </summary>
        /// <returns>
        ///     An array of the search criteria saved to the database
        /// </returns>
        /// <exception cref="FaultException`1">
        ///     An error accessing the underlying database while trying to perform the query.
        /// </exception>
        public SearchCriteriaRecord[] GetSavedSearches()
        {
            try
            {
                return Channel.GetSavedSearches();
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetSavedSearches();
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        /// <summary>
        ///     Saves the serialized search criteria to the db for later retrieval
        /// </summary>
        /// <param name="searchCriteriaRecord">
        ///     The search record to save
        /// </param>
        /// <exception cref="FaultException`1">
        ///     An error accessing the underlying database while trying to save the search and serialized criteria.
        /// </exception>
        public int UpdateSavedSearch(SearchCriteriaRecord searchCriteriaRecord)
        {
            try
            {
                return Channel.UpdateSavedSearch(searchCriteriaRecord);
            }
            catch (Exception e)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, e))
                {
                    return this._owner.SpeedConsoleClient.UpdateSavedSearch(searchCriteriaRecord);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        /// <summary>
        ///     Deletes a saved search from the database
        /// </summary>
        /// <param name="id">
        ///     The id of the search record to mark not active
        /// </param>
        /// <returns>
        ///     True if the delete operation succeeded
        /// </returns>
        /// <exception cref="FaultException`1">
        ///     An error accessing the underlying database while trying to perform the delete.
        /// </exception>
        public bool DeleteSavedSearch(int[] id)
        {
            try
            {
                return Channel.DeleteSavedSearch(id);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.DeleteSavedSearch(id);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        /// <summary>
        ///     Deletes a list of assets
        /// </summary>
        /// <param name="assetId">
        ///     An array of asset ids to delete
        /// </param>
        /// <returns>
        ///     An integer specifying the number of assets deleted
        /// </returns>
        /// <exception cref="FaultException`1">
        ///     An error accessing the underlying database while trying to delete the assets.
        /// </exception>
        public int DeleteAssets(string[] assetId)
        {
            try
            {
                return Channel.DeleteAssets(assetId);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    // The value returned is the count from the retry alone. Assets removed by a
                    // first attempt that failed only on the way back are not included in it.
                    return this._owner.SpeedConsoleClient.DeleteAssets(assetId);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        /// <summary>
        ///     Updates an existing asset with new data values and adds the appropriate history records
        /// </summary>
        /// <returns>
        ///     The id of the asset after the update has completed for use with saving images or showing details of the updated asset
        /// </returns>
        /// <exception cref="FaultException`1">
        ///     An error accessing the underlying database while trying to add the records
        /// </exception>
        public int UpdateAsset(AssetRecord asset)
        {
            try
            {
                return Channel.UpdateAsset(asset);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.UpdateAsset(asset);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public int UpdateAsset2(UpdateAssetData assetData)
        {
            try
            {
                return Channel.UpdateAsset2(assetData);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.UpdateAsset2(assetData);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        /// <summary>
        ///     Retrieves an existing asset from the VLS for editing
        /// </summary>
        /// <param name="assetId">
        ///     The id of the asset being processed
        /// </param>
        /// <param name="maxNumHistoryRecords">
        ///     The max number of history records to be returned in the asset
        /// </param>
        /// <returns>
        ///     The asset requested
        /// </returns>
        public AssetRecord GetExistingAsset(string assetId, int maxNumHistoryRecords)
        {
            try
            {
                return Channel.GetExistingAsset(assetId, maxNumHistoryRecords);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetExistingAsset(assetId, maxNumHistoryRecords);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public IntraImageDataCollection GetImageData(IntraImageDataCollection imagesToReturn)
        {
            try
            {
                return Channel.GetImageData(imagesToReturn);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetImageData(imagesToReturn);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public bool InsertImageData(AssetImageRecord signature, AssetImageRecord[] photos)
        {
            try
            {
                return Channel.InsertImageData(signature, photos);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    // signature and photos are resent together. A retry after a first insert that
                    // completed on the server sends every image again.
                    return this._owner.SpeedConsoleClient.InsertImageData(signature, photos);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }



        public bool ChangePassword(string newPassword)
        {
            try
            {
                return Channel.ChangePassword(newPassword);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    // The new password is sent a second time on retry, and the bool returned is
                    // the retry's result.
                    return this._owner.SpeedConsoleClient.ChangePassword(newPassword);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        public PasswordChangeAdditionalData GetPasswordRequirements()
        {
            try
            {
                return Channel.GetPasswordRequirements();
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetPasswordRequirements();
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        /// <summary>
        ///     Processes a manifest after it has been scanned into the system
        /// </summary>
        /// <param name="input">
        ///     The data describing the manifest to be processed
        /// </param>
        /// <exception cref="FaultException`1">
        ///     An error occurs while trying to submit the manifest to the data tier
        /// </exception>
        public AfterManifestSubmitReturnData AfterSubmitManifest(AfterManifestSubmitInputData input)
        {
            try
            {
                return Channel.AfterSubmitManifest(input);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.AfterSubmitManifest(input);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        /// <summary>
        ///     Adds a new recipient to the system
        /// </summary>
        /// <param name="recipient">
        ///     The recipient to add to the system
        /// </param>
        /// <returns>
        ///     Returns a returns a record structure containing 
        ///     update returns and message in a single call
        /// </returns>
        /// <exception cref="FaultException`1">
        ///     An error occurs while trying to perform the logic with the database
        /// </exception>
        public AddNewRecipientReturn AddRecipient(RecipientRecord recipient)
        {
            try
            {
                return Channel.AddRecipient(recipient);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    // The same recipient is submitted again on retry. If the first attempt added
                    // it before the failure surfaced here, the server receives a second add for
                    // that recipient.
                    return this._owner.SpeedConsoleClient.AddRecipient(recipient);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        /// <summary>
        ///     Returns the label data for the specified id
        /// </summary>
        /// <param name="labelId">
        ///     The id of the label to be retrieved
        /// </param>
        /// <returns>
        ///     A LabelRecord containing the label data
        /// </returns>
        public LabelRecord GetLabel(int labelId)
        {
            try
            {
                return Channel.GetLabel(labelId);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetLabel(labelId);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public string GetWebUrl()
        {
            try
            {
                return Channel.GetWebUrl();
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetWebUrl();
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        public string GetWebReportsUrl()
        {
            try
            {
                return Channel.GetWebReportsUrl();
            }
            catch (Exception ex)
            {
                // Owner returns the same field the other methods read directly, and the throw
                // below is reached only when the handler returns false. This method therefore
                // behaves exactly like the if/else in the other operations.
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(Owner, ex))
                {
                    return Owner.SpeedConsoleClient.GetWebReportsUrl();
                }

                throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        public void UploadAssetFiles(AssetAttachmentUpload[] assetFileRecords)
        {
            try
            {
                Channel.UploadAssetFiles(assetFileRecords);
            }
            catch (Exception e)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, e))
                {
                    // The whole assetFileRecords array is uploaded again. Because the operation is
                    // void, the caller cannot tell whether the first attempt or the retry
                    // delivered it.
                    this._owner.SpeedConsoleClient.UploadAssetFiles(assetFileRecords);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        /// <summary>
        ///     Updates the label printed flag for the specified label
        /// </summary>
        /// <param name="label">
        ///     The label to be updated
        /// </param>
        /// <returns>
        ///     An integer indicating the number of records updated.
        /// </returns>
        public int UpdateLabel(LabelRecord label)
        {
            try
            {
                return Channel.UpdateLabel(label);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.UpdateLabel(label);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        public string GetManagementConsoleClickOnceUrl()
        {
            try
            {
                return Channel.GetManagementConsoleClickOnceUrl();
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetManagementConsoleClickOnceUrl();
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        /// <summary>
        ///     Returns a filtered list of recipients
        /// </summary>
        /// <param name="recipientFilter">
        ///     An array containing all the filters (and/or and their comparators) to place on the recipient list
        /// </param>
        /// <returns>
        ///     A dataset containing a row per recipient that matches the filter
        /// </returns>
        /// <exception cref="FaultException`1">
        ///     An error accessing the underlying database while trying to get the data
        /// </exception>
        public DataSet GetFilteredRecipients(RecipientFilterClause[] recipientFilter)
        {
            try
            {
                return Channel.GetFilteredRecipients(recipientFilter);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetFilteredRecipients(recipientFilter);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public DataSet GetAdvancedRelationships()
        {
            try
            {
                return Channel.GetAdvancedRelationships();
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetAdvancedRelationships();
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public DataSet ProcessServerSideAdvRelAction(int actionId, Dictionary<string, string> hshVarValues)
        {
            try
            {
                return Channel.ProcessServerSideAdvRelAction(actionId, hshVarValues);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.ProcessServerSideAdvRelAction(actionId, hshVarValues);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        /// <summary>
        /// Updates the status of a list of assets
        /// </summary>
        /// <param name="assetIds">
        ///     The asset to update
        /// </param>
        /// <param name="status">
        ///     The status to set the asset to
        /// </param>
        public void BulkUpdateStatuses(string[] assetIds, string status)
        {
            try
            {
                Channel.BulkUpdateStatuses(assetIds, status);
            }
            catch (Exception e)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, e))
                {
                    // The whole assetIds array and status are resent on retry.
                    this._owner.SpeedConsoleClient.BulkUpdateStatuses(assetIds, status);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public AssetRecord[] GetAssetsByHistoryId(int[] ahIds)
        {
            try
            {
                return Channel.GetAssetsByHistoryId(ahIds);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetAssetsByHistoryId(ahIds);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public void UpdateScreenLayouts(DataSet dsScreenLayouts)
        {
            try
            {
                Channel.UpdateScreenLayouts(dsScreenLayouts);
            }
            catch (Exception e)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, e))
                {
                    this._owner.SpeedConsoleClient.UpdateScreenLayouts(dsScreenLayouts);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public DataSet GetScreenLayouts()
        {
            try
            {
                return Channel.GetScreenLayouts();
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetScreenLayouts();
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public int AddUpdateScreenLayout(int? layoutId, ScreenLayoutRecord screenLayoutInfo)
        {
            try
            {
                // layoutId may be null and is forwarded as it is; the retry sends the same null or
                // value.
                return Channel.AddUpdateScreenLayout(layoutId, screenLayoutInfo);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.AddUpdateScreenLayout(layoutId, screenLayoutInfo);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public ElriNorData GetDesktopClientData(ElriNorDataParts getData)
        {
            try
            {
                return Channel.GetDesktopClientData(getData);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(Owner, ex))
                {
                    // Owner reads the same field as _owner, so this retry works the same as
                    // elsewhere.
                    return Owner.SpeedConsoleClient.GetDesktopClientData(getData);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public bool AddCustomCarrier(string carrierCode, string carrierName)
        {
            try
            {
                return Channel.AddCustomCarrier(carrierCode, carrierName);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    // carrierCode and carrierName are sent again as given, and the result returned
                    // is the retry's, not the first attempt's.
                    return this._owner.SpeedConsoleClient.AddCustomCarrier(carrierCode, carrierName);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public PurchaseOrderRecord GetPurchaseOrder(string po_id)
        {
            try
            {
                return Channel.GetPurchaseOrder(po_id);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetPurchaseOrder(po_id);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public bool UpdatePurchaseOrder(LineItemReceivedRecord[] linesReceived)
        {
            try
            {
                return Channel.UpdatePurchaseOrder(linesReceived);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    // linesReceived is sent in full again on retry, so receipts the first attempt
                    // may already have recorded are submitted a second time.
                    return this._owner.SpeedConsoleClient.UpdatePurchaseOrder(linesReceived);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        public DataSet RunReportQuery(string authKey, string query, bool @readonly)
        {
            try
            {
                // @readonly is the C# escape for a parameter named readonly. authKey, query and
                // the flag are forwarded unchanged, and a retry sends them exactly as before.
                return Channel.RunReportQuery(authKey, query, @readonly);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.RunReportQuery(authKey, query, @readonly);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public ReportFile[] GetReportFiles(int reportId, ref IntraStandardReportParameters standardParameters)
        {
            try
            {
                return Channel.GetReportFiles(reportId, ref standardParameters);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    // standardParameters goes by ref again, so the caller's variable ends up
                    // holding what the successful attempt returned.
                    return this._owner.SpeedConsoleClient.GetReportFiles(reportId, ref standardParameters);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public IntraValueListItem[] GetIntraListValues(IntraValueListType listType, object paramValue)
        {
            try
            {
                // paramValue is declared as object, so its runtime type has to be one the data
                // contract serializer knows. Otherwise serializing the request fails on the
                // client, and a retry sends the same value and fails the same way.
                return Channel.GetIntraListValues(listType, paramValue);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetIntraListValues(listType, paramValue);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public ProcessExternalCarrierResult ProcessExternalCarrier(ProcessExternalCarrierInput input)
        {
            try
            {
                return Channel.ProcessExternalCarrier(input);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.ProcessExternalCarrier(input);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public DataSet FindAssets(SearchCriteria searchCriteria)
        {
            try
            {
                return Channel.FindAssets(searchCriteria);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.FindAssets(searchCriteria);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public DataSet GetAssetChildItems(string assetId)
        {
            try
            {
                return Channel.GetAssetChildItems(assetId);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetAssetChildItems(assetId);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public DataSet GetCustomRepientViewData(int customRecipViewConfigSetId, Dictionary<string, string> queryParameters)
        {
            try
            {
                return Channel.GetCustomRepientViewData(customRecipViewConfigSetId, queryParameters);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.GetCustomRepientViewData(customRecipViewConfigSetId, queryParameters);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }

        public bool UpdateCustomRecipient(RecipientRecord recipient)
        {
            try
            {
                return Channel.UpdateCustomRecipient(recipient);
            }
            catch (Exception ex)
            {
                if (ZenneRixServiceClientExceptionHandler.HandleDesktopException(this._owner, ex))
                {
                    return this._owner.SpeedConsoleClient.UpdateCustomRecipient(recipient);
                }
                else
                    throw;
            }
            finally
            {
                RetryCount = 0;
            }
        }


        #endregion IIntraSpeedConsoleService Members

        #endregion // Public Methods
    }
}
