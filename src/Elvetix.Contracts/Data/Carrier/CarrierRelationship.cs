using System;
using System.Collections.Generic;
using System.Linq;

namespace Elvetix.Contracts.Data.Carrier
{
    /// <summary>
    /// Represents a relationship between carrier information and the carrier.
    /// This may be simple, indicating that the carrier has a specific size of barcode or maybe that it has the sender
    /// account in one spot and also some string in a number of spots.
    /// </summary>
    public class CarrierRelationship {
        /// <summary>
        /// IdSize value meaning the tracking number may have any length; a null IdSize is stored as
        /// this value.
        /// </summary>
        public const int IDSIZE_ANYLENGTH = -1;
        /// <summary>
        /// IdSize value marking a NoMatch relationship: no tracking number has length 0, so IsMatch
        /// never succeeds for it.
        /// </summary>
        public const int IDSIZE_NOMATCH = 0;

        //##################################################################
        //################################################################## <summary>
        //##################################################################
        #region Members

        internal int? _id;
        /// <summary>
        /// Set only for relationships created through FromSqlScript; the record constructor leaves
        /// it null.
        /// </summary>
        internal int? _builtInId;
        internal string _name;
        internal string _code;
        internal string _description;
        /// <summary>
        /// The Size of a valid tracking/barcode number for this Carrier Relationship type.
        /// </summary>
        internal int _idSize;
        /// <summary>
        /// Never null: the property setters throw on null and re-point the assigned object's
        /// Relationship at this instance.
        /// </summary>
        internal ServicePatternParameters _servicePattern1;
        internal ServicePatternParameters _servicePattern2;
        internal TruncationParameters _truncation;

        #endregion Members

        //##################################################################
        //################################################################## <summary>
        //##################################################################
        #region Constructors

        /// <summary>
        /// Constructs a new instance of the CarrierRelationship class.
        /// </summary>
        public CarrierRelationship()
        {
            // Set the default size first.
            SetNoMatch();

            // Construct service patterns
            _servicePattern1 = new ServicePatternParameters(this);
            _servicePattern2 = new ServicePatternParameters(this);

            // Truncation
            _truncation = new TruncationParameters(this);
        }

        /// <summary>
        /// Copy constructor - a copy of an existing CarrierRelationship.
        /// </summary>
        public CarrierRelationship(CarrierRelationship rel)
        {
            // Assigns the fields directly, so a negative IdSize is copied without the setter's
            // range check.
            this._id = rel._id;
            this._builtInId = rel.BuiltInId;
            this._name = rel._name;
            this._code = rel._code;
            this._description = rel._description;
            this._idSize = rel._idSize;
            // Pattern and truncation objects are rebuilt with this instance as owner so the copy
            // shares no parameter objects with the source.
            this._servicePattern1 = new ServicePatternParameters(this, rel._servicePattern1);
            this._servicePattern2 = new ServicePatternParameters(this, rel._servicePattern2);
            this._truncation = new TruncationParameters(this, rel._truncation);
        }

        /// <summary>
        /// Construct from a CarrierRelationshipRecord, presumably from the database.
        /// </summary>
        public CarrierRelationship(CarrierRelationshipRecord record) : this()
        {
            // This constructor does not set BuiltInId, so it stays null for relationships loaded
            // from records.
            Id = record.id;
            Name = record.name;
            Code = record.code;
            Description = record.description;
            // Null becomes IDSIZE_ANYLENGTH through the setter; a value below -1 throws
            // ArgumentException.
            this.IdSize = record.idSize;  // if NULL, then there is no check to ensure id size.

            ServicePattern1.Start = record.serviceStart1;
            ServicePattern1.Value = record.serviceValue1;
            ServicePattern2.Start = record.serviceStart2;
            ServicePattern2.Value = record.serviceValue2;

            Truncation.Start = record.truncStart;
            Truncation.End = record.truncEnd;
            // The int is cast without a range check, so an undefined TruncationType value passes
            // through unchanged.
            Truncation.Type = (TruncationType)record.truncType;
        }

        /// <summary>
        /// Id and BuiltInId both take builtInId. serviceLength, serviceLength2, senderAccountStart
        /// and senderAccountLength are accepted but not stored.
        /// </summary>
        public static CarrierRelationship FromSqlScript(int builtInId, string code, string name, int? idSize, int? serviceStart, int? serviceLength, string serviceValue, int? serviceStart2, int? serviceLength2, string serviceValue2, string serviceDescription, int? senderAccountStart, int? senderAccountLength, int? truncStart, int? truncEnd, TruncationType truncType) {
            // The initializer assigns new parameter objects through the setters, which attach them
            // to this relationship in place of the ones the constructor made.
            return new CarrierRelationship {
                Id = builtInId,
                BuiltInId = builtInId,
                Code = code,
                Name = name,
                IdSize = idSize,
                ServicePattern1 = new ServicePatternParameters {
                    Start = serviceStart,
                    Value =  serviceValue
                },
                ServicePattern2 = new ServicePatternParameters {
                    Start = serviceStart2,
                    Value = serviceValue2
                },
                Description = serviceDescription,
                Truncation = new TruncationParameters {
                    Start = truncStart,
                    End = truncEnd,
                    Type = truncType
                }
            };
        }

        #endregion Constructors

        //##################################################################
        //################################################################## <summary>
        //##################################################################
        #region Public Properties

        /// <summary>
        /// The ID of this carrier relationship.  This is used to determine if priority is equal between two given relationships.  You only really need to worry about this when adding a new Relationship to the database.
        /// </summary>
        public int? Id {
            get { return _id; }
            set { _id = value; }
        }

        /// <summary>
        /// If this Carrier Relationship is a built-in to the 1.13.1.x or earlier system, this will be not null and give the original ID that was built-in to the system.
        /// </summary>
        public int? BuiltInId {
            get { return _builtInId; }
            set { _builtInId = value; }
        }

        /// <summary>
        /// The carrier's name.
        /// </summary>
        public string Name {
            get { return _name; }
            set { _name = value; }
        }

        /// <summary>
        /// The carrier's code.
        /// </summary>
        public string Code {
            get { return _code; }
            set { _code = value; }
        }

        /// <summary>
        /// The description of this carrier relationship.  This is just an informational field and has no effect on matches with values.
        /// </summary>
        public string Description {
            get { return _description; }
            set { _description = value; }
        }

        public override string ToString() {
            // Invalid relationships describe only their error flags; none of the text below is
            // built for them.
            CarrierRelErrors errors = this.CheckErrors();
            List<string> descriptionLines = new List<string>();
            if (errors != CarrierRelErrors.None) {
                return "Invalid Relationship. Error(s): " + errors.ToString();
            }
            
            string str_ret = "";
            if (IsNoMatch) {
                str_ret += "This relationship does not match against any tracking numbers.  It is only used to allow the selection of the carrier " + Name + ".";
            } else {
                if (!String.IsNullOrEmpty(this.Name)) {
                    descriptionLines.Add("- This relationship is for " + this.Name + " tracking #'s.");
                }

                string strLength = "- The tracking #";
                if (this.IsAnyIdSize) {
                    strLength = strLength + " can have any length";
                } else {
                    strLength = strLength + " has to have a length of " + this.IdSize.ToString();
                }

                strLength = strLength + ". ";

                descriptionLines.Add(strLength);

                if (this.ServicePattern1.IsRequired) {
                    string srcMatch = "";
                    srcMatch = "- It must contain";
                    srcMatch = srcMatch + ServiceMatchToString(this.ServicePattern1);

                    srcMatch = srcMatch + ".";
                    descriptionLines.Add(srcMatch);

                    if (this.ServicePattern2.IsRequired) {
                        srcMatch = "\t- It also must contain" + ServiceMatchToString(this.ServicePattern2);
                        srcMatch = srcMatch + ".";
                        descriptionLines.Add(srcMatch);
                    }

                }

                if (this.Truncation.IsEnabled) {
                    string strTrunc = "";
                    if (this.Truncation.IsTruncateAll) {
                        strTrunc = strTrunc + "- The whole tracking number will be truncated";
                    } else {
                        strTrunc = strTrunc + "- The characters ";

                        if (this.Truncation.Type == TruncationType.Keep) {
                            // Truncation Start and End are read with .Value here; IsEnabled is
                            // expected to guarantee both are set.
                            if (this.Truncation.Start.Value == 1) {
                                if (this.Truncation.End.Value == 1) {
                                    strTrunc = "- The first character will be kept";
                                } else {
                                    strTrunc = strTrunc + "after index " + this.Truncation.End.Value.ToString() + " are removed";
                                }
                            } else if (this.Truncation.End.Value >= this.IdSize.Value) {
                                strTrunc = strTrunc + "before index " + this.Truncation.Start.Value.ToString() + " are removed";
                            } else if ((this.Truncation.Start.Value == this.IdSize.Value) && (this.Truncation.End.Value == this.IdSize.Value)) {
                                strTrunc = "- The last character will be removed";
                            } else {
                                strTrunc = strTrunc + "before index " + this.Truncation.Start.Value.ToString() + " and after index " +  this.Truncation.End.Value.ToString() + " are removed";
                            }

                        } else if (this.Truncation.Type == TruncationType.Cut) {
                            if (this.Truncation.Start.Value == 1) {
                                if (this.Truncation.End.Value == 1) {
                                    strTrunc = "- The first character will be removed";
                                } else {
                                    strTrunc = strTrunc + "before index " + this.Truncation.End.Value.ToString() + " are removed";
                                }
                            } else if (this.Truncation.End.Value >= this.IdSize.Value) {
                                strTrunc = strTrunc + "before index " + this.Truncation.Start.Value.ToString() + " are removed";
                            } else if ((this.Truncation.Start.Value == this.IdSize.Value) && (this.Truncation.End.Value == this.IdSize.Value)) {
                                strTrunc = "- The last character will be removed";
                            } else {
                                strTrunc = strTrunc + "between " + this.Truncation.Start.Value.ToString() + " and " + this.Truncation.End.Value.ToString() + " are removed";
                            }

                        } 

                    }


                    strTrunc = strTrunc + ".";
                    descriptionLines.Add(strTrunc);
                }

                // Lines are joined with Environment.NewLine; an empty Name simply omits the
                // carrier line.
                str_ret = string.Join(Environment.NewLine, descriptionLines.ToArray());
            }

            return str_ret;
        }

        private static string ServiceMatchToString(ServicePatternParameters servicePattern) {
            string srcMatch = " the value '" + servicePattern.Value + "'";
            if (!servicePattern.IsAnyLocation) {
                srcMatch = srcMatch + " starting at index " + servicePattern.Start.Value.ToString();
            }

            return srcMatch;
        }

        /// <summary>
        /// Determines the fixed size of a tracking number that matches this relationship.  This is 
        /// represented in number of characters in the barcode.  -1 means any length, 0 means no match.
        /// </summary>
        public int? IdSize {
            // Never returns null: the stored size is always wrapped, so HasValue checks elsewhere
            // are always true.
            get { return new int?(_idSize); }
            set {
                if (value == null) {
                    _idSize = IDSIZE_ANYLENGTH;
                }
                else if (value.Value < IDSIZE_ANYLENGTH) {
                    // Only -1 (any length), 0 (NoMatch) and positive fixed sizes are allowed.
                    throw new ArgumentException("The Id Size must be greater than or equal to -1", "value");
                }
                else {
                    _idSize = value.Value;
                }
            }
        }

        /// <summary>
        /// Determines if this carrier relationship accepts any ID size.
        /// </summary>
        public bool IsAnyIdSize {
            get {
                return IdSize == IDSIZE_ANYLENGTH;
            }
        }
        /// <summary>
        /// Sets the size for this carrier relationship to any ID size.
        /// </summary>
        public void SetAnyIdSize() {
            IdSize = IDSIZE_ANYLENGTH;
        }

        /// <summary>
        /// Indicates if this Carrier Relationship is one that will never indicate a specific carrier, and therefore will 
        /// not actually match any tracking numbers.
        /// </summary>
        /// <remarks>
        /// Toward the end of the GalveTec 1.13.1.0 release, Carrier Relationships needed to be made more flexible in how they parse tracking numbers and
        /// what tracking numbers they match against.  This made Carrier Relationships a whole lot more complex and also more powerful, since now we could
        /// match certain patterns of tracking numbers to carriers but we without ScanForm 2.0, wasn't doing anything with that flexibility.  We needed
        /// a simple way to say match up the tracking numbers between two carriers but don't actually change the matching or anything.  The first way we 
        /// figured out to do this was to use a size of 0.  This makes sense since no tracking numbers have a length of 0.  Therefore, we could use the 0
        /// size CarrierRelationship to effectively match the tracking numbers to this other carrier, which for purposes of backward compatibility meant that 
        /// those tracking numbers could only be a specific number of characters long, while the 0 size match had no effect on the sizes of the tracking numbers.
        /// 
        /// Of course, the main problem with this, is that, it breaks up the default SanForm carrier relationships, which comes with USPS, and only uses 
        /// specified size relationships. 
        /// 
        /// To fix this, we created a different class of CarrierRelationship called NoMatch, which does the same thing as the 0 size CarrierRelationship, except
        /// also indicates to the system that this is not meant to actually match anything at all (since matching just means matching tracking #'s to carriers. 
        /// The problem is that without ScanForm 2.0, we don't actually am matching against anything else).
        /// 
        /// You can call SetNoMatch() to mark this relationship as one that will never indicate a specific carrier (it won't ever match anything) or you can 
        /// check IsNoMatch to see if this specific relationship is one that is flagged to not actually match anything at all.
        /// <seealso cref="SetNoMatch"/>
        /// </remarks>
        public bool IsNoMatch {
            get {
                return IdSize == IDSIZE_NOMATCH;
            }
        }

        /// <summary>
        /// If you want this relationship to not really identify a specific carrier, then you can mark
        /// it as a NoMatch Relationship, which will actually set the size to 0 (no tracking number can be a length of 0).
        /// 
        /// Toward the end of the GalveTec 1.13.1.0 release, Carrier Relationships needed to be made more flexible in how they parse tracking numbers and
        /// what tracking numbers they match against.  This made Carrier Relationships a whole lot more complex and also more powerful, since now we could
        /// match certain patterns of tracking numbers to carriers but we without ScanForm 2.0, wasn't doing anything with that flexibility.  We needed
        /// a simple way to say match up the tracking numbers between two carriers but don't actually change the matching or anything.  The first way we 
        /// figured out to do this was to use a size of 0.  This makes sense since no tracking numbers have a length of 0.  Therefore, we could use the 0
        /// size CarrierRelationship to effectively match the tracking numbers to this other carrier, which for purposes of backward compatibility meant that 
        /// those tracking numbers could only be a specific number of characters long, while the 0 size match had no effect on the sizes of the tracking numbers.
        /// 
        /// Of course, the main problem with this, is that, it breaks up the default SanForm carrier relationships, which comes with USPS, and only uses 
        /// specified size relationships. 
        /// 
        /// To fix this, we created a different class of CarrierRelationship called NoMatch, which does the same thing as the 0 size CarrierRelationship, except
        /// also indicates to the system that this is not meant to actually match anything at all (since matching just means matching tracking #'s to carriers. 
        /// The problem is that without ScanForm 2.0, we don't actually are matching against anything else).
        /// 
        /// You can call SetNoMatch() to mark this relationship as one that will never indicate a specific carrier (it won't ever match anything) or you can 
        /// check IsNoMatch to see if this specific relationship is one that is flagged to not actually match anything at all.
        /// <seealso cref="IsNoMatch"/>
        /// </summary>
        public void SetNoMatch() {
            IdSize = IDSIZE_NOMATCH;
        }


        public ServicePatternParameters ServicePattern1 {
            get {
                return _servicePattern1;
            }

            set {
                if (value == null) {
                    throw new NotSupportedException("You cannot set this to null");
                }
                _servicePattern1 = value;
                // The same pattern object assigned to two relationships ends up owned by whichever
                // setter ran last.
                value.Relationship = this;
            }
        }

        public ServicePatternParameters ServicePattern2 {
            get {
                return _servicePattern2;
            }
            set {
                if (value == null) {
                    throw new NotSupportedException("You cannot set this to null");
                }
                _servicePattern2 = value;
                value.Relationship = this;
            }
        }

        /// <summary>
        /// The truncation instructions for this carrier relationship.  If a tracking number matches this
        /// carrier relationship, then we will do the truncation as indicated here.
        /// </summary>
        public TruncationParameters Truncation {
            get { return _truncation; }
            set {
                if (value == null) {
                    throw new ArgumentNullException("value");
                }
                _truncation = value;
                value.Relationship = this;
            }
        }


        /// <summary>
        /// Returns true if this carrier relationship has no obvious errors, such as invalid service pattern settings.
        /// </summary>
        public bool IsValid {
            get {
                return (this.CheckErrors() == CarrierRelErrors.None);
            }
        }

        /// <summary>
        /// <para>Returns the list of errors that caused the specified CarrierRelationship to be invalid.</para>
        /// <para>If there were no errors, then CarrierRelErrors.None will be returned.</para>
        /// <para>The most common error you are likely to find when trying to save a carrier relationship is CarrierRelErrors.ServiceStartSpecifiedButValueNotSpecified.  You will only see this error if the value pattern is required, but no value is specified.</para>
        /// </summary>
        public CarrierRelErrors CheckErrors() {
            // Errors accumulate as flags, so one call reports every problem found rather than the
            // first.
            CarrierRelErrors errors = CarrierRelErrors.None;

            // Check the truncation, and make sure if they pick the beginning, that they pick the end and vice versa
            if ((this.Truncation.Start != null) && (this.Truncation.End == null)) {
                errors |= CarrierRelErrors.TruncEndNotSpecified;
            }
            if ((this.Truncation.End != null) && (this.Truncation.Start == null)) {
                errors |= CarrierRelErrors.TruncStartNotSpecified;
            }
            
            // Check the truncation to ensure that the start position is before the end position.
            if ((this.Truncation.Start != null) && (this.Truncation.End != null)) {
                // Start equal to End is allowed; it covers a single character.
                if (this.Truncation.Start.Value > this.Truncation.End.Value) {
                    errors |= CarrierRelErrors.TruncStartGreaterThanTruncEnd;
                }
            }


            // Service2 should not have a value unless Service1 has a value.
            if (this.ServicePattern2.IsRequired && !this.ServicePattern1.IsRequired) {
                errors |= CarrierRelErrors.Service2SpecifiedButNotService1;
            }

            // If the Service1 start is set to no lookup, but the value is specified, then that is not right!
            if (this.ServicePattern1.Start == ServicePatternParameters.SERVICESTART_NOLOOKUP && !string.IsNullOrEmpty(this.ServicePattern1.Value)) {
                errors |= CarrierRelErrors.ServiceStartNoLookupButValueIsSpecified;
            }

            // If the service1_start is set to any location or to a valid number, but the value is not specified.
            if ((this.ServicePattern1.IsAnyLocation || this.ServicePattern1.Start > 0) && String.IsNullOrEmpty(this.ServicePattern1.Value)) {
                errors |= CarrierRelErrors.ServiceStartSpecifiedButValueNotSpecified;
            }

            // If the service2_start is set to any location or to a valid number, but the value is not specified.
            if ((this.ServicePattern2.IsAnyLocation || this.ServicePattern2.Start > 0) && String.IsNullOrEmpty(this.ServicePattern2.Value)) {
                errors |= CarrierRelErrors.ServiceStart2SpecifiedButValueNotSpecified;
            }

            // The service value has to fit into the fixed id size.
            if (this.ServicePattern1.IsRequired && !IsAnyIdSize) {
                // Pattern end position is 1-based: with Start 3, a 4-character value and IdSize 6,
                // the end is 3 + 4 - 1 = 6, which fits; IdSize 5 would be flagged.
                if (this.ServicePattern1.Start.Value + this.ServicePattern1.ValueLength - 1 > IdSize) {
                        errors |= CarrierRelErrors.ServiceStartGreaterThanIdSize;
                }
            }

            return errors;
        }

        /// <summary>
        /// Returns the warnings for the specified record.  Warnings are settings that work, but for which
        /// a different, preferred way of writing them exists.
        /// </summary>
        public static CarrierRelWarnings CheckWarnings(CarrierRelationshipRecord record) {
            CarrierRelWarnings warnings = CarrierRelWarnings.None;

            // IdSize of null is the same as IdSize of -1

            if (record.idSize == null) {    
                warnings = warnings | CarrierRelWarnings.IdSizeNegOneIsPreferredAnySize;
            }

            if (record.serviceStart1 != null) {
                if (record.serviceStart1 == 0) {
                    warnings = warnings | CarrierRelWarnings.ServiceStartNullPreferredForNoStart;
                }
            }

            if (record.serviceValue1 == string.Empty) {
                warnings = warnings | CarrierRelWarnings.ServiceValueNullPreferredForNoValue;
            }

            if (record.serviceStart2 != null) {
                if (record.serviceStart2 == 0) {
                    warnings = warnings | CarrierRelWarnings.ServiceStartNullPreferredForNoStart2;
                }
            }

            if (record.serviceValue2 == string.Empty) {
                warnings = warnings | CarrierRelWarnings.ServiceValueNullPreferredForNoValue2;
            }

            if (record.truncStart != null) {
                if (record.truncStart.Value == 0) {
                    warnings = warnings | CarrierRelWarnings.TruncStartNullIsPreferredNoTrunc;
                }
            }

            if (record.truncEnd != null) {
                if (record.truncEnd.Value == 0) {
                    warnings = warnings | CarrierRelWarnings.TruncEndNullIsPreferredNoTrunc;
                }
            }

            // Truncation-past-end warnings apply only to fixed sizes; for any length there is no
            // end to compare with.
            if (record.idSize != null) {
                if (record.idSize != CarrierRelationship.IDSIZE_ANYLENGTH) {
                    // If truncation starts past the fixed size, the entire tracking # is truncated, which is a warning.
                    if (record.truncStart != null) {
                        if (record.truncStart.Value > record.idSize.Value) {
                            warnings = warnings | CarrierRelWarnings.TruncStartNegOneIsPreferredFullTrunc;

                            if (record.truncEnd != null) {
                                // The End warning is only raised together with the Start warning,
                                // when both lie past the fixed size.
                                if (record.truncEnd.Value > record.truncStart.Value) {
                                    warnings = warnings | CarrierRelWarnings.TruncEndNegOneIsPreferredFullTrunc;
                                }
                            }
                        }
                    }
                }
            }

            return warnings;
        }

        /// <summary>
        /// Determines if the two specified CarrierRelationships clash with one another
        /// in such a way that they both match against the same tracking numbers with the same size
        /// </summary>
        /// <param name="rel1"></param>
        /// <param name="rel2"></param>
        /// <returns></returns>
        public static CarrierRelConflictReason CheckConflict(CarrierRelationship rel1, CarrierRelationship rel2) {
            // If either is a NoMatch (size 0) - then they don't pose a threat
            // to each other
            if (rel1.IsNoMatch || rel2.IsNoMatch) {
                return CarrierRelConflictReason.None;
            }

            // Identical size - so we likely can be confused looking at tracking #'s.  If tracking # 1 and tracking #
            // 2 match rel1 but not rel2, since they clash in size, we will not know to what because
            // we cannot identify the difference between rel1 and rel2 NOTE: This can be fixed with the various service
            // checks!
            if (IsSamePriority(rel1, rel2) && ((rel1.IsAnyIdSize && rel2.IsAnyIdSize) || (!rel1.IsAnyIdSize && !rel2.IsAnyIdSize && ((int)rel1.IdSize == (int)rel2.IdSize)))
            ) {
                // This test mixes rel1's first pattern with rel2's second pattern.
                if (!rel1.ServicePattern1.IsRequired && !rel2.ServicePattern2.IsRequired) {
                    return CarrierRelConflictReason.IdenticalSize;
                } else {
                    // Can we match service patterns?
                    var Service1Conflicts = ServicePatternParameters.GetPatternConflicts(rel1.ServicePattern1, rel2.ServicePattern1);
                    if (Service1Conflicts != CarrierRelConflictReason.None) {
                        if (rel1.ServicePattern2.IsRequired && rel2.ServicePattern2.IsRequired) {
                            var Service2Conflicts = ServicePatternParameters.GetPatternConflicts(rel1.ServicePattern2, rel2.ServicePattern2);
                            // The lower enum value of the two pattern conflicts is returned.
                            return (CarrierRelConflictReason)Math.Min((int)Service1Conflicts, (int)Service2Conflicts);
                        } else {
                            return Service1Conflicts;
                        }
                    } else {
                        // If the first service patterns don't conflict, then there is no conflict
                        return CarrierRelConflictReason.None;
                    }
                }
            }

            return CarrierRelConflictReason.None;
        }

        private static bool DoesEitherStartWith(string v1, string v2) {
            return (v1.StartsWith(v2, StringComparison.OrdinalIgnoreCase)) ||
                    (v2.StartsWith(v1, StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>
        /// Determines if the two specified carrier relationships are of the same priority.
        /// </summary>
        /// <param name="rel1"></param>
        /// <param name="rel2"></param>
        /// <returns></returns>
        public static bool IsSamePriority(CarrierRelationship rel1, CarrierRelationship rel2) {
            // Equal priority is defined by the comparer returning 0, the same rule the sorting
            // methods use.
            return (CarrierRelationship.GetHigherPriorityRelationship(rel1, rel2) == null);
        }

        /// <summary>
        /// Determines the higher priority relationship of the two specified CarrierRelationships.
        /// If both CarrierRelationships are of the same priority, null is returned.
        /// </summary>
        /// <param name="rel1">The CarrierRelationship to compare.</param>
        /// <param name="rel2">The other CarrierRelationship to compare</param>
        /// <returns></returns>
        public static CarrierRelationship GetHigherPriorityRelationship(CarrierRelationship rel1, CarrierRelationship rel2) {           
            // Use a method to ensure consistency everywhere.
            var comparer = new CarrierRelationhipPriorityComparer();
            var priority = comparer.Compare(rel1, rel2);

            if (priority < 0) { 
                return rel1;
            } else if (priority > 0) { 
                return rel2;
            } else {
                // they are the same!
                return null;
            }
        }

        /// <summary>
        /// Takes the specified list of CarrierRelationships and returns the ones that match to the specified value and removes any that don't.
        /// You can also specify if you just want to returns valid CarrierRelationships (this effectively makes you ignore
        /// the broken, in-progress ones.
        /// </summary>
        /// <param name="value">The value to match against.</param>
        /// <param name="bExcludeInvalidRels">Set this to true if you want to ignore any incorrect CarrierRelationships...</param>
        /// <param name="rels">The CarrierRelationships to match against.</param>       
        private static List<CarrierRelationship> GetCorrectRelationships(string value, bool bExcludeInvalidRels, params CarrierRelationship[] rels) {
            List<CarrierRelationship> list = new List<CarrierRelationship>(rels);

            // Walks backwards so RemoveAt does not shift entries still to be visited.
            for (int i = list.Count - 1; i >= 0; i--) {
                // Remove invalid CarrierRelationships - which would be in-progress CarrierRelationship's that will crash the system if we use them.
                if (bExcludeInvalidRels && !list[i].IsValid) {
                    list.RemoveAt(i);
                } else if (!list[i].IsMatch(value).Success) {
                    // Remove CarrierRelationships that don't match the congiguration/data
                    list.RemoveAt(i);
                }
            }

            return list;
        }

        /// <summary>
        /// Takes the specified list of CarrierRelationships and sorts them from the correct classification to the incorrect classification.
        /// Note: This method removes CarrierRelationships that don't match!
        /// </summary>
        /// <param name="value"></param>
        /// <param name="rels"></param>
        /// <returns></returns>
        public static CarrierRelationship[] GetValidPrioritizedRelationships(string value, params CarrierRelationship[] rels) {
            List<CarrierRelationship> relList = GetCorrectRelationships(value, true, rels);
            CarrierRelationhipPriorityComparer comparer = new CarrierRelationhipPriorityComparer();

            // The comparer ranks the higher priority as greater, so after ascending sort and
            // Reverse the best relationship is at index 0.
            relList.Sort(comparer);
            // List.Sort is not stable, so relationships of equal priority may come out in any
            // order.
            relList.Reverse();

            return relList.ToArray();
        }


        /// <summary>
        /// Returns the highest priority CarrierRelationship from the list of specified CarrierRelationships for the specified value.
        /// </summary>
        public static CarrierRelationship GetBestRelationship2(string value, params CarrierRelationship[] rels) {
            // A null array yields null; an empty array, or one where nothing matches, also yields
            // null.
            if (rels == null) {
                return null;
            }

            CarrierRelationship[] bestRels = null;
            bestRels = GetValidPrioritizedRelationships(value, rels);


            // Return the best, or if there is no match for the specified value, return null
            if (bestRels != null && bestRels.Length > 0) {
                return bestRels[0];
            } else {
                // But do not return a bad value - return null if nothing matches
                return null;
            }
        }

        /// <summary>
        /// Returns the highest priority carrier relationship from the specified list of carrier relationships.
        /// </summary>
        public static CarrierRelationship GetBestRelationship(string value, bool bExcludeInvalidRels, params CarrierRelationship[] rels) {
            List<CarrierRelationship> relList = GetCorrectRelationships(value, bExcludeInvalidRels, rels);

            #region Identify the priorities
            // Each score is wins minus losses against every other matching relationship;
            // equal-priority pairs, including self, add nothing.
            int[] priorities = new int[relList.Count];

            for (int i1 = 0; i1 < relList.Count; i1++)
            {
                CarrierRelationship rel1 = relList[i1];

                foreach (CarrierRelationship rel2 in relList)
                {
                    // If equal, then null is returned.
                    CarrierRelationship highestPriority = CarrierRelationship.GetHigherPriorityRelationship(rel1, rel2);

                    if (highestPriority != null)
                    {
                        // rel1 is the highest priority...
                        if (rel1 == highestPriority)
                        {
                            priorities[i1]++;
                        }
                        else
                        {
                            // rel2 is the highest priority...
                            priorities[i1]--;
                        }
                    }
                }
            }
            #endregion Identity the priorities

            #region Find the highest...
            // Starting at 0 means only a strictly positive score replaces index 0; if every score
            // is 0 or less, the first matching entry is returned.
            int best_priority = 0;
            int best_index = 0;

            for (int i = 0; i < priorities.Length; i++)
            {
                if (priorities[i] > best_priority)
                {
                    best_priority = priorities[i];
                    best_index = i;
                }
            }
            #endregion Find the highest...

            // Throws ArgumentOutOfRangeException when nothing matched, since relList is then
            // empty; GetBestRelationship2 returns null instead.
            return relList[best_index];
        }
        #endregion Public Properties

        //##################################################################
        //################################################################## <summary>
        //##################################################################
        #region Public Methods

        /// <summary>
        /// Determines if the specified value matches this carrier relationship or not.  If it does match, the truncated value
        /// of the results will be the matched value after truncation is run against it (if any truncation parameters have been specified).
        /// </summary>
        public CarrierRelationshipMatchResults IsMatch(string value) {
            bool bSuccess = false;

            if (this.IsValid && !string.IsNullOrEmpty(value)) {
                // The value is trimmed before length and pattern checks, and the trimmed form is
                // what the results report.
                value = value.Trim();

                // Check to make sure this is the correct size if necessary.
                if (IsAnyIdSize || (value.Length == IdSize)) {
                    bool bServicePattern1Match = true;
                    bool bServicePattern2Match = true;

                    // Validate that Service pattern 1 matches (if it exists)
                    if (this.ServicePattern1.IsRequired) {
                        bServicePattern1Match =  this.ServicePattern1.DoesMatchPattern(value);
                    }

                    // Validate that Service pattern 2 matches (if it exists)
                    if (this.ServicePattern2.IsRequired) {
                        bServicePattern2Match = this.ServicePattern2.DoesMatchPattern(value);
                    }

                    if (bServicePattern1Match && bServicePattern2Match) {
                        bSuccess = true;
                    }
                }
            }

            // Do the truncation calculations...
            string truncatedValue = value;
            if (bSuccess) {
                truncatedValue = this.Truncation.TruncateValue(value);
            }

            return new CarrierRelationshipMatchResults(bSuccess, value, truncatedValue);
        }

        #endregion Public Methods

        //##################################################################    
        //################################################################## <summary>   
        //################################################################## 
        //##################################################################  
        #region Private Classes

        /// <summary>
        /// Compares two Carrier Relationships in a way that the highest priority one is the smallest.  
        /// This way you can build a semi-ordered list so that when you are processing one at a time, you 
        /// found a more specific one first and never reprocess that one against something that could match.
        /// </summary>
        private class CarrierRelationhipPriorityComparer : IComparer<CarrierRelationship> {
            /// <summary>
            /// Despite the class summary, a higher-priority relationship compares as greater here;
            /// callers rely on this sign.
            /// </summary>
            private const int X_GREATER = 1;
            private const int Y_GREATER = -1;
            private const int EQUAL = 0;

            public int Compare(CarrierRelationship x, CarrierRelationship y) {
                // If both of them are NoMatch types, then clearly they are the same priority...
                if (x.IsNoMatch && y.IsNoMatch) {
                    return EQUAL;
                } else {
                    // NoMatch types are set apart since they don't match
                    // any tracking numbers anyway.

                    if (x.IsNoMatch && !y.IsNoMatch) {
                        return Y_GREATER;
                    } else if (!x.IsNoMatch && y.IsNoMatch) {
                        return X_GREATER;
                    } else {
                        // OK, neither of them is a NoMatch!

                        if (x.IsAnyIdSize && !y.IsAnyIdSize) {
                            return Y_GREATER;
                        }

                        if (!x.IsAnyIdSize && y.IsAnyIdSize) {
                            return X_GREATER;
                        }

                        // We cannot differentiate using the size, so look at the service patterns.
                        if (x.ServicePattern1.IsRequired && !y.ServicePattern1.IsRequired) {
                            return X_GREATER;
                        }

                        if (!x.ServicePattern1.IsRequired && y.ServicePattern1.IsRequired) {
                            return Y_GREATER;
                        }

                        if (x.ServicePattern2.IsRequired && !y.ServicePattern2.IsRequired) {
                            return X_GREATER;
                        }

                        if (!x.ServicePattern2.IsRequired && y.ServicePattern2.IsRequired) {
                            return Y_GREATER;
                        }

                        // Same size and same service patterns required... look at whether the location is specific.
                        if (x.ServicePattern1.IsAnyLocation && !y.ServicePattern1.IsAnyLocation) {
                            return Y_GREATER;
                        }

                        if (!x.ServicePattern1.IsAnyLocation && y.ServicePattern1.IsAnyLocation) {
                            return X_GREATER;
                        }

                        // Finally, if we still haven't been able to decide, we will look at the Id of the relationship.
                        // The lower Id is greater; a relationship without an Id counts as the highest possible Id.
                        if (x.Id != null || y.Id != null) {
                            // A missing Id is treated as int.MaxValue so it always loses to a
                            // relationship that has an Id.
                            int x_val = x.Id ?? int.MaxValue;
                            int y_val = y.Id ?? int.MaxValue;

                            if (x_val < y_val) {
                                return X_GREATER;
                            }

                            if (y_val < x_val) {
                                return Y_GREATER;
                            }
                        }
                    }
                }
                return EQUAL;
            }
        }

        #endregion Private Classes
    }
}
