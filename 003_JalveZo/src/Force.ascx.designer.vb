Partial Public Class Force
    
    '''<summary>
    '''Contrôle RadAjaxPanel2.
    '''</summary>
    '''<remarks>
    '''Champ généré automatiquement.
    '''Pour modifier, switchez la déclaration du champ de la déclaration du concepteur dans le fichier Force.ascx.vb.
    '''</remarks>
    Protected WithEvents RadAjaxPanel2 As Global.Telerik.WebControls.RadAjaxPanel
    
    '''<summary>
    '''Contrôle tbForce.
    '''</summary>
    '''<remarks>
    '''Champ généré automatiquement.
    '''Pour modifier, switchez la déclaration du champ de la déclaration du concepteur dans le fichier Force.ascx.vb.
    '''</remarks>
    Protected WithEvents tbForce As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''Contrôle RadWindowManager2.
    '''</summary>
    '''<remarks>
    '''Champ généré automatiquement.
    '''Pour modifier, switchez la déclaration du champ de la déclaration du concepteur dans le fichier Force.ascx.vb.
    '''</remarks>
    Protected WithEvents RadWindowManager2 As Global.Telerik.WebControls.RadWindowManager
    
    '''<summary>
    '''Contrôle btnForce.
    '''</summary>
    '''<remarks>
    '''Champ généré automatiquement.
    '''Pour modifier, switchez la déclaration du champ de la déclaration du concepteur dans le fichier Force.ascx.vb.
    '''</remarks>
    Protected WithEvents btnForce As Global.System.Web.UI.WebControls.Button
    
    '''<summary>
    '''Contrôle fk_Force.
    '''</summary>
    '''<remarks>
    '''Champ généré automatiquement.
    '''Pour modifier, switchez la déclaration du champ de la déclaration du concepteur dans le fichier Force.ascx.vb.
    '''</remarks>
    Protected WithEvents fk_Force As Global.System.Web.UI.WebControls.Label
End Class
