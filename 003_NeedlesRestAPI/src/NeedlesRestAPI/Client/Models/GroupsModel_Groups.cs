using System;

namespace NeedlesRestAPI.Client.Models
{
    /// <summary>
    /// Flat holder for the record group names, one string property per group, with no attributes
    /// mapping them to other names. Newtonsoft.Json therefore uses the property names themselves as
    /// the JSON keys, so renaming a property changes the key sent to or expected from the service.
    /// Reading tolerates a difference only in letter case. Every property starts as null and stays
    /// null when a response omits its key. Unless the serializer settings say otherwise, such nulls
    /// are written out as explicit nulls. The [Serializable] attribute also allows field-based
    /// serialization, which stores the compiler-generated backing fields of these auto-properties.
    /// Turning one into a property with an explicit field changes what that form writes.
    /// </summary>
    [Serializable]
    public class GroupsModel_Groups
    {
        /// <summary>
        /// Gets or sets the case.
        /// </summary>
        /// <value>
        /// The case.
        /// </value>
        public string Case { get; set; }
        /// <summary>
        /// Gets or sets the case date.
        /// </summary>
        /// <value>
        /// The case date.
        /// </value>
        public string CaseDate { get; set; }
        /// <summary>
        /// Gets or sets the party.
        /// </summary>
        /// <value>
        /// The party.
        /// </value>
        public string Party { get; set; }
        /// <summary>
        /// Gets or sets the checklist.
        /// </summary>
        /// <value>
        /// The checklist.
        /// </value>
        public string Checklist { get; set; }
        /// <summary>
        /// Gets or sets the counsel.
        /// </summary>
        /// <value>
        /// The counsel.
        /// </value>
        public string Counsel { get; set; }
        /// <summary>
        /// Gets or sets the insurance.
        /// </summary>
        /// <value>
        /// The insurance.
        /// </value>
        public string Insurance { get; set; }
        /// <summary>
        /// Gets or sets the negotiation.
        /// </summary>
        /// <value>
        /// The negotiation.
        /// </value>
        public string Negotiation { get; set; }
        /// <summary>
        /// Gets or sets the police.
        /// </summary>
        /// <value>
        /// The police.
        /// </value>
        public string Police { get; set; }
        /// <summary>
        /// Gets or sets the value.
        /// </summary>
        /// <value>
        /// The value.
        /// </value>
        public string Value { get; set; }
        /// <summary>
        /// Gets or sets the note.
        /// </summary>
        /// <value>
        /// The note.
        /// </value>
        public string Note { get; set; }
        /// <summary>
        /// Gets or sets the medical record.
        /// </summary>
        /// <value>
        /// The medical record.
        /// </value>
        public string MedicalRecord { get; set; }
        /// <summary>
        /// Gets or sets the firm.
        /// </summary>
        /// <value>
        /// The firm.
        /// </value>
        public string Firm { get; set; }
        /// <summary>
        /// Gets or sets the staff.
        /// </summary>
        /// <value>
        /// The staff.
        /// </value>
        public string Staff { get; set; }
        /// <summary>
        /// Gets or sets the time.
        /// </summary>
        /// <value>
        /// The time.
        /// </value>
        public string Time { get; set; }
        /// <summary>
        /// Gets or sets the contact.
        /// </summary>
        /// <value>
        /// The contact.
        /// </value>
        public string Contact { get; set; }
        /// <summary>
        /// Gets or sets the case staff.
        /// </summary>
        /// <value>
        /// The case staff.
        /// </value>
        public string CaseStaff { get; set; }
        /// <summary>
        /// Gets or sets the appointment.
        /// </summary>
        /// <value>
        /// The appointment.
        /// </value>
        public string Appointment { get; set; }
        /// <summary>
        /// Gets or sets the user tab1.
        /// </summary>
        /// <value>
        /// The user tab1.
        /// </value>
        public string UserTab1 { get; set; }
        /// <summary>
        /// Gets or sets the user tab2.
        /// </summary>
        /// <value>
        /// The user tab2.
        /// </value>
        public string UserTab2 { get; set; }
        /// <summary>
        /// Gets or sets the user tab3.
        /// </summary>
        /// <value>
        /// The user tab3.
        /// </value>
        public string UserTab3 { get; set; }
        /// <summary>
        /// Gets or sets the user tab4.
        /// </summary>
        /// <value>
        /// The user tab4.
        /// </value>
        public string UserTab4 { get; set; }
        /// <summary>
        /// Gets or sets the user TAB5.
        /// </summary>
        /// <value>
        /// The user TAB5.
        /// </value>
        public string UserTab5 { get; set; }
        /// <summary>
        /// Gets or sets the user tab6.
        /// </summary>
        /// <value>
        /// The user tab6.
        /// </value>
        public string UserTab6 { get; set; }
        /// <summary>
        /// Gets or sets the user TAB7.
        /// </summary>
        /// <value>
        /// The user TAB7.
        /// </value>
        public string UserTab7 { get; set; }
        /// <summary>
        /// Gets or sets the user tab8.
        /// </summary>
        /// <value>
        /// The user tab8.
        /// </value>
        public string UserTab8 { get; set; }
        /// <summary>
        /// Gets or sets the user tab9.
        /// </summary>
        /// <value>
        /// The user tab9.
        /// </value>
        public string UserTab9 { get; set; }
        /// <summary>
        /// Gets or sets the user tab10.
        /// </summary>
        /// <value>
        /// The user tab10.
        /// </value>
        public string UserTab10 { get; set; }
        /// <summary>
        /// Gets or sets the intake.
        /// </summary>
        /// <value>
        /// The intake.
        /// </value>
        public string Intake { get; set; }
        /// <summary>
        /// Gets or sets the provider.
        /// </summary>
        /// <value>
        /// The provider.
        /// </value>
        public string Provider { get; set; }
    }
}
