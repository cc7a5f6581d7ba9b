namespace MelriVio.Properties {
    
    internal sealed partial class Settings {
        
        /// <summary>
        /// Writes every user setting. Mono's settings provider writes a setting still on its compiled default as an
        /// empty value, which reads back as an empty connection string; assigning each its value first writes it whole.
        /// </summary>
        public override void Save() {
            foreach (global::System.Configuration.SettingsPropertyValue value in this.PropertyValues) {
                value.PropertyValue = value.PropertyValue;
            }
            base.Save();
        }
    }
}
